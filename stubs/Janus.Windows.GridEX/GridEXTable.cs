// Stand-in for the Janus GridEX table and column model (Janus.Windows.GridEX: GridEXTable, GridEXColumn, GridEXGroup
// and their collections, GridEXValueListItemCollection).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace Janus.Windows.GridEX
{
    /// <summary>A list whose changes are reported to the grid that owns it.</summary>
    public class GridEXItemList<T> : IEnumerable<T> where T : class
    {
        internal readonly List<T> items = new List<T>();
        internal Action Changed;
        public int Count => items.Count;
        public T this[int index] => items[index];
        public virtual T Add(T item) { items.Add(item); OnChanged(); return item; }
        public void AddRange(T[] range) { foreach (var i in range) Add(i); }
        public void Clear() { items.Clear(); OnChanged(); }
        internal int IndexOf(T item) => items.IndexOf(item);
        internal void OnChanged() => Changed?.Invoke();
        public IEnumerator<T> GetEnumerator() => items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => items.GetEnumerator();
    }

    public class GridEXTable
    {
        internal GridEX grid;
        public GridEXTable()
        {
            Columns = new GridEXColumnCollection(this);
            SortKeys = new GridEXItemList<GridEXSortKey> { Changed = Refresh };
            Groups = new GridEXItemList<GridEXGroup> { Changed = Refresh };
            FormatConditions = new GridEXItemList<GridEXFormatCondition> { Changed = Repaint };
        }
        internal string Key { get; set; } = "";
        internal string Caption { get; set; } = "";
        public GridEXColumnCollection Columns { get; }
        /// <summary>Sort keys come from layouts and from clicks on column headers.</summary>
        internal GridEXItemList<GridEXSortKey> SortKeys { get; }
        public GridEXItemList<GridEXGroup> Groups { get; }
        public GridEXItemList<GridEXFormatCondition> FormatConditions { get; }
        private GridEXFilterCondition filter;
        public GridEXFilterCondition FilterCondition { get => filter; set { filter = value; Refresh(); } }
        /// <summary>Shows all rows again.</summary>
        public void RemoveFilter() => FilterCondition = null;
        private InheritableBoolean allowEdit;
        public InheritableBoolean AllowEdit { get => allowEdit; set { allowEdit = value; ColumnsChanged(); } }
        public GridEXChildTableCollection ChildTables => new GridEXChildTableCollection(grid);
        internal void Refresh() => grid?.Refetch();
        internal void Repaint() => grid?.Invalidate(true);
        internal void ColumnsChanged() => grid?.RebuildColumns();
    }

    /// <summary>The tables under a table (none here); it names the grid it belongs to.</summary>
    public class GridEXChildTableCollection : GridEXItemList<GridEXTable>
    {
        internal GridEXChildTableCollection(GridEX grid) { GridEX = grid; }
        public GridEX GridEX { get; }
    }

    public class GridEXColumnCollection : GridEXItemList<GridEXColumn>
    {
        private readonly GridEXTable table;
        internal GridEXColumnCollection(GridEXTable table) { this.table = table; Changed = table.ColumnsChanged; }
        public GridEXColumn this[string key] => items.FirstOrDefault(c => string.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase));
        public override GridEXColumn Add(GridEXColumn column)
        {
            column.table = table;
            if (column.Position < 0) column.Position = items.Count;
            return base.Add(column);
        }
        public GridEXColumn Add(string key, ColumnType type) => Add(new GridEXColumn(key) { ColumnType = type });
        /// <summary>The column shown at a position (columns in Position order).</summary>
        public GridEXColumn GetColumnInPosition(int position)
        {
            var ordered = items.OrderBy(c => c.Position).ThenBy(c => items.IndexOf(c)).ToList();
            return position >= 0 && position < ordered.Count ? ordered[position] : null;
        }
    }

    public class GridEXColumn
    {
        internal GridEXTable table;
        public GridEXColumn() { ValueList = new GridEXValueListItemCollection { Changed = () => { if (PicksFromList) table?.ColumnsChanged(); } }; }
        internal GridEXColumn(string key) : this() { Key = key; DataMember = key; Caption = key; }
        public string Key { get; set; } = "";
        /// <summary>The bound field the column shows.</summary>
        public string DataMember { get; set; } = "";
        private string caption = "";
        public string Caption { get => caption; set { caption = value; table?.ColumnsChanged(); } }
        private bool visible = true;
        public bool Visible { get => visible; set { visible = value; table?.ColumnsChanged(); } }
        private int position = -1;
        public int Position { get => position; set { position = value; table?.ColumnsChanged(); } }
        private int width = 100;
        public int Width { get => width; set { width = value; table?.ColumnsChanged(); } }
        public int Index => table == null ? -1 : table.Columns.IndexOf(this);
        public bool ShowInFieldChooser { get; set; } = true;
        private EditType editType;
        public EditType EditType { get => editType; set { editType = value; table?.ColumnsChanged(); } }
        private ColumnType columnType;
        public ColumnType ColumnType { get => columnType; set { columnType = value; table?.ColumnsChanged(); } }
        public string FormatString { get; set; } = "";
        public bool HasValueList { get; set; }
        public bool LimitToList { get; set; }
        public GridEXValueListItemCollection ValueList { get; }
        /// <summary>The cell picks from the value list (a drop-down list), whose items are then made again as it changes.</summary>
        internal bool PicksFromList => HasValueList && (EditType == EditType.DropDownList || (EditType == EditType.Combo && LimitToList));
        public GridEXDropDown DropDown { get; set; }
        /// <summary>False for a column no field is behind (its cells are set by the code).</summary>
        public bool Bound { get; set; } = true;
        public bool AllowSize { get; set; } = true;
        /// <summary>Value stored when the cell is left empty.</summary>
        public object EmptyStringValue { get; set; }
        /// <summary>"Number" makes typed text that is not a number an error.</summary>
        public string InputMask { get; set; } = "";
        /// <summary>Image of ExternalImageList shown in an image column's cells that have none of their own.</summary>
        public int ImageIndex { get; set; } = -1;
        private Type type;
        /// <summary>Data type of the column: as set, else the bound field's.</summary>
        public Type Type
        {
            get => type ?? table?.grid?.FindProperty(DataMember.Length > 0 ? DataMember : Key)?.PropertyType ?? typeof(string);
            set => type = value;
        }
        internal SortOrder? SortOrder => table?.SortKeys.FirstOrDefault(k => k.Column == this)?.SortOrder;
        /// <summary>Text shown for a stored value: the value list's or drop-down's text, else the value in FormatString.</summary>
        internal string FormatValue(object value)
        {
            if (value == null || value is DBNull) return "";
            if (HasValueList) { var item = ValueList.ByValue(value); if (item != null) return item.Text; }
            if (DropDown != null) { var text = DropDown.DisplayOf(value); if (text != null) return text; }
            if (FormatString.Length > 0 && value is IFormattable f) return f.ToString(FormatString, null);
            return Convert.ToString(value);
        }
    }

    internal class GridEXSortKey
    {
        internal GridEXSortKey(GridEXColumn column, SortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
        internal GridEXColumn Column { get; }
        internal SortOrder SortOrder { get; }
    }

    public class GridEXGroup
    {
        public GridEXColumn Column { get; set; }
        internal SortOrder SortOrder { get; set; }
    }

    public class GridEXValueListItem
    {
        internal GridEXValueListItem(object value, string text) { Value = value; Text = text; }
        internal object Value { get; }
        internal string Text { get; }
    }
    public class GridEXValueListItemCollection : GridEXItemList<GridEXValueListItem>
    {
        /// <summary>Fills the list from a data source: one item per row, valueMember stored, displayMember shown.</summary>
        public void PopulateValueList(object dataSource, string valueMember, string displayMember)
        {
            items.Clear();
            var list = BindingRows.GetList(dataSource, "");
            var props = System.Windows.Forms.ListBindingHelper.GetListItemProperties(list);
            var v = props.Find(valueMember, true); var d = props.Find(displayMember, true);
            foreach (var row in list) items.Add(new GridEXValueListItem(v?.GetValue(row), Convert.ToString(d?.GetValue(row))));
            OnChanged();
        }
        internal GridEXValueListItem ByValue(object value) =>
            items.FirstOrDefault(i => Equals(i.Value, value) || Convert.ToString(i.Value) == Convert.ToString(value));
    }

    /// <summary>Reads the rows of a data source and member the way binding does.</summary>
    internal static class BindingRows
    {
        internal static IList GetList(object dataSource, string dataMember)
        {
            if (dataSource == null) return null;
            if (dataSource is DataTable t && string.IsNullOrEmpty(dataMember)) return t.DefaultView;
            var list = System.Windows.Forms.ListBindingHelper.GetList(dataSource, dataMember ?? "");
            if (list is IList l) return l;
            if (list is IEnumerable e) { var a = new ArrayList(); foreach (var o in e) a.Add(o); return a; }
            return null;
        }
    }
}
