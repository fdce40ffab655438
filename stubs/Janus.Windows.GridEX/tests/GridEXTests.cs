using System;
using System.Data;
using System.Linq;
using Janus.Windows.GridEX;
using Janus.Windows.GridEX.EditControls;
using Xunit;

public class GridEXTests
{
    private static DataTable Contacts()
    {
        var t = new DataTable("Contacts");
        t.Columns.Add("UC", typeof(int));
        t.Columns.Add("Name", typeof(string));
        t.Columns.Add("City", typeof(string));
        t.Columns.Add("Hidden_Mark", typeof(bool));
        t.Rows.Add(1, "Ann", "Oslo", false);
        t.Rows.Add(2, "Bob", "Rome", true);
        t.Rows.Add(3, "Cid", "Oslo", false);
        return t;
    }

    private static GridEX Bound(DataTable t)
    {
        var g = new GridEX();
        g.SetDataBinding(t, "");
        g.RetrieveStructure();
        return g;
    }

    [Fact]
    public void BindingShowsTheRowsAndCellValuesByColumnKey()
    {
        var g = Bound(Contacts());
        Assert.Equal(3, g.RowCount);
        Assert.Equal(new[] { "UC", "Name", "City", "Hidden_Mark" }, g.RootTable.Columns.Select(c => c.Key));
        Assert.Equal("Bob", g.GetRow(1).Cells["Name"].Value);
        Assert.Equal(ColumnType.CheckBox, g.RootTable.Columns["Hidden_Mark"].ColumnType);
        g.GetRow(2).Cells["City"].Value = "Bern";
        Assert.Equal("Bern", ((DataRowView)g.GetRow(2).DataRow)["City"]);
    }

    [Fact]
    public void MovingTheCurrentRowSelectsItAndRaisesSelectionChanged()
    {
        var g = Bound(Contacts());
        int raised = 0;
        g.SelectionChanged += (s, e) => raised++;
        g.Row = 2;
        Assert.Equal(1, raised);
        Assert.Equal("Cid", g.GetRow().Cells["Name"].Text);
        Assert.Equal(2, g.SelectedItems[0].GetRow().Position);
        g.SelectedItems.Clear();
        Assert.Equal(0, g.SelectedItems.Count);
    }

    [Fact]
    public void RowsAddedToTheTableAppearAndRaiseRowCountChanged()
    {
        var t = Contacts();
        var g = Bound(t);
        int raised = 0;
        g.RowCountChanged += (s, e) => raised++;
        t.Rows.Add(4, "Dee", "Nice", false);
        Assert.Equal(4, g.RowCount);
        Assert.Equal(1, raised);
    }

    [Fact]
    public void FilterConditionsJoinLeftToRightWithTheirOperators()
    {
        var g = Bound(Contacts());
        var f = new GridEXFilterCondition();
        f.AddCondition(new GridEXFilterCondition(g.RootTable.Columns["Name"], ConditionOperator.BeginsWith, "a"));
        f.AddCondition(LogicalOperator.Or, new GridEXFilterCondition(g.RootTable.Columns["UC"], ConditionOperator.Equal, 3));
        g.RootTable.FilterCondition = f;
        Assert.Equal(new object[] { "Ann", "Cid" }, g.GetRows().Select(r => r.Cells["Name"].Value));
        g.RootTable.RemoveFilter();
        Assert.Equal(3, g.RecordCount);
    }

    [Fact]
    public void GroupsPutAHeaderRowBeforeEachGroupOfRecords()
    {
        var g = Bound(Contacts());
        g.RootTable.Groups.Add(new GridEXGroup { Column = g.RootTable.Columns["City"] });
        var rows = g.GetRows();
        Assert.Equal(new[] { RowType.GroupHeader, RowType.Record, RowType.Record, RowType.GroupHeader, RowType.Record }, rows.Select(r => r.RowType).ToArray());
        Assert.Equal(new object[] { "Ann", "Cid", "Bob" }, rows.Where(r => r.RowType == RowType.Record).Select(r => r.Cells["Name"].Value));
        Assert.Equal(3, g.RecordCount);
    }

    [Fact]
    public void LayoutRoundTripsThroughTheLayoutString()
    {
        var t = Contacts();
        var g = Bound(t);
        g.RootTable.Columns["Hidden_Mark"].Visible = false;
        g.RootTable.Columns["Name"].Caption = "Full name";
        g.RootTable.Groups.Add(new GridEXGroup { Column = g.RootTable.Columns["City"] });
        g.RootTable.FormatConditions.Add(new GridEXFormatCondition(g.RootTable.Columns["Hidden_Mark"], ConditionOperator.Equal, true));
        g.GroupByBoxVisible = true;
        var layout = g.GetLayout();

        var other = Bound(t);
        other.CurrentLayout = layout;
        Assert.False(other.RootTable.Columns["Hidden_Mark"].Visible);
        Assert.Equal("Full name", other.RootTable.Columns["Name"].Caption);
        Assert.Equal(RowType.GroupHeader, other.GetRow(0).RowType);
        Assert.Equal(1, other.RootTable.FormatConditions.Count);
        Assert.True(other.GroupByBoxVisible);
        Assert.Equal(layout.LayoutString, other.GetLayout().LayoutString);
    }

    [Fact]
    public void AnIncrementalChildLayoutAppliesOverItsParent()
    {
        var t = Contacts();
        var g = Bound(t);
        var parent = new GridEXLayout { Key = "All", DataSource = t, LayoutString =
            "<GridEXLayoutData><RootTable><Columns Collection=\"true\"><Column0 ID=\"Name\"><DataMember>Name</DataMember><Key>Name</Key><Position>0</Position></Column0>" +
            "<Column1 ID=\"City\"><DataMember>City</DataMember><Key>City</Key><Position>1</Position></Column1></Columns></RootTable></GridEXLayoutData>" };
        var child = new GridEXLayout { Key = "Sorted", LayoutString =
            "<GridEXLayoutData Incremental=\"true\"><RootTable><SortKeys Collection=\"true\"><SortKey0 ID=\"SortKey0\"><ColIndex>0</ColIndex><SortOrder>Descending</SortOrder></SortKey0></SortKeys></RootTable></GridEXLayoutData>" };
        parent.ChildLayouts.Add(child);
        g.Layouts.Add(parent);
        g.CurrentLayout = g.FindLayout("Sorted");
        Assert.Equal(new[] { "Name", "City" }, g.RootTable.Columns.Select(c => c.Key));
        Assert.Equal("Cid", g.GetRow(0).Cells["Name"].Value);
    }

    [Fact]
    public void NumericEditBoxReadsTypedCurrencyAndEmptiesAsNullBehaviorSays()
    {
        var box = new NumericEditBox();
        box.Text = "(1,250.50)";
        Assert.Equal(-1250.50m, box.Value);
        box.NullBehavior = NumericEditNullBehavior.AllowDBNull;
        box.Value = "";
        Assert.Equal(DBNull.Value, box.Value);
        box.NullBehavior = NumericEditNullBehavior.ZeroOnNull;
        box.Value = null;
        Assert.Equal(0m, box.Value);
    }
}

public class MultiColumnComboTests
{
    [Fact]
    public void ValueChoosesTheRowHoldingItAndShowsItsDisplayMember()
    {
        var t = new DataTable();
        t.Columns.Add("Display");
        t.Columns.Add("Value", typeof(int));
        t.Rows.Add("One", 1);
        t.Rows.Add("Two", 2);
        var combo = new MultiColumnCombo { DataSource = t };
        combo.DropDownList.DisplayMember = "Display";
        combo.DropDownList.ValueMember = "Value";
        combo.Value = 2;
        Assert.Equal("Two", combo.Text);
        combo.SelectedIndex = 0;
        Assert.Equal(1, combo.Value);
    }
}
