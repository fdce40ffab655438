// Stand-in for the Janus GridEX table and column model (Janus.Windows.GridEX: GridEXTable, GridEXColumn,
// GridEXSortKey, GridEXGroup and their collections, GridEXValueList).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;

namespace Janus.Windows.GridEX
{
    /// <summary>A keyed list whose changes are reported to the grid that owns it.</summary>
    public class GridEXItemList<T> : IEnumerable<T> where T : class
    {
        internal readonly List<T> items = new List<T>();
        internal Action Changed;
        public int Count => items.Count;
        public T this[int index] => items[index];
        public virtual T Add(T item) { items.Add(item); OnChanged(); return item; }
        public void AddRange(T[] range) { items.AddRange(range); OnChanged(); }
        public void Remove(T item) { items.Remove(item); OnChanged(); }
        public void RemoveAt(int index) { items.RemoveAt(index); OnChanged(); }
        public void Clear() { items.Clear(); OnChanged(); }
        public bool Contains(T item) => items.Contains(item);
        public int IndexOf(T item) => items.IndexOf(item);
        public void Insert(int index, T item) { items.Insert(index, item); OnChanged(); }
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
            SortKeys = new GridEXSortKeyCollection { Changed = Refresh };
            Groups = new GridEXGroupCollection { Changed = Refresh };
            FormatConditions = new GridEXFormatConditionCollection { Changed = Repaint };
        }
        public GridEX GridEX => grid;
        public string Key { get; set; } = "";
        public string Caption { get; set; } = "";
        public string DataMember { get; set; } = "";
        public GridEXColumnCollection Columns { get; }
        public GridEXSortKeyCollection SortKeys { get; }
        public GridEXGroupCollection Groups { get; }
        public GridEXFormatConditionCollection FormatConditions { get; }
        private GridEXFilterCondition filter;
        public GridEXFilterCondition FilterCondition { get => filter; set { filter = value; Refresh(); } }
        /// <summary>Shows all rows again.</summary>
        public void RemoveFilter() => FilterCondition = null;
        public GridEXFormatStyle RowFormatStyle { get; set; } = new GridEXFormatStyle();
        public InheritableBoolean AllowEdit { get; set; }
        public InheritableBoolean AllowAddNew { get; set; }
        public InheritableBoolean AllowDelete { get; set; }
        public InheritableBoolean AllowGroup { get; set; }
        public InheritableBoolean AllowSort { get; set; }
        public InheritableBoolean ColumnHeaders { get; set; }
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
        public GridEXTable Table => table;
        public GridEXColumn this[string key]
        {
            get
            {
                foreach (var c in items) if (string.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase)) return c;
                return null;
            }
        }
        public override GridEXColumn Add(GridEXColumn column)
        {
            column.table = table;
            if (column.Position < 0) column.Position = items.Count;
            return base.Add(column);
        }
        public GridEXColumn Add(string key) => Add(new GridEXColumn(key));
        public GridEXColumn Add(string key, ColumnType type) => Add(new GridEXColumn(key, type));
        public bool Contains(string key) => this[key] != null;
        /// <summary>The column shown at a position (columns in Position order).</summary>
        public GridEXColumn GetColumnInPosition(int position)
        {
            var ordered = items.OrderBy(c => c.Position).ThenBy(c => items.IndexOf(c)).ToList();
            return position >= 0 && position < ordered.Count ? ordered[position] : null;
        }
        public void Remove(string key) { var c = this[key]; if (c != null) Remove(c); }
    }

    public class GridEXColumn
    {
        internal GridEXTable table;
        public GridEXColumn() { ValueList = new GridEXValueListItemCollection(); }
        public GridEXColumn(string key) : this() { Key = key; DataMember = key; Caption = key; }
        public GridEXColumn(string key, ColumnType type) : this(key) { ColumnType = type; }
        public GridEXTable Table => table;
        public string Key { get; set; } = "";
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
        public EditType EditType { get; set; }
        public ColumnType ColumnType { get; set; }
        public string FormatString { get; set; } = "";
        public TextAlignment TextAlignment { get; set; }
        public TextAlignment HeaderAlignment { get; set; }
        public bool HasValueList { get; set; }
        public bool LimitToList { get; set; }
        public GridEXValueListItemCollection ValueList { get; }
        public GridEXDropDown DropDown { get; set; }
        public ButtonStyle ButtonStyle { get; set; }
        public string ButtonText { get; set; } = "";
        public bool Selectable { get; set; } = true;
        public bool Bound { get; set; } = true;
        public int MaxLength { get; set; }
        public string DefaultGroupFormatString { get; set; } = "";
        public GridEXFormatStyle CellStyle { get; set; } = new GridEXFormatStyle();
        public GridEXFormatStyle HeaderStyle { get; set; } = new GridEXFormatStyle();
        public InheritableBoolean AllowSort { get; set; }
        public InheritableBoolean AllowGroup { get; set; }
        public bool AllowSize { get; set; } = true;
        public bool AllowRemove { get; set; } = true;
        public bool AllowDrag { get; set; } = true;
        public bool ActAsSelector { get; set; }
        public object DefaultValue { get; set; }
        /// <summary>Value stored when the cell is left empty.</summary>
        public object EmptyStringValue { get; set; }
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
        public object Tag { get; set; }
        public SortOrder SortOrder
        {
            get { foreach (var k in table.SortKeys) if (k.Column == this) return k.SortOrder; return SortOrder.None; }
        }
        /// <summary>Text shown for a stored value: the value list's text, else the value in FormatString.</summary>
        internal string FormatValue(object value)
        {
            if (value == null || value is DBNull) return "";
            if (HasValueList) { var item = ValueList.ByValue(value); if (item != null) return item.Text; }
            if (DropDown != null) { var text = DropDown.DisplayOf(value); if (text != null) return text; }
            if (FormatString.Length > 0 && value is IFormattable f) return f.ToString(FormatString, null);
            return Convert.ToString(value);
        }
        public override string ToString() => Key;
    }

    public class GridEXSortKey
    {
        public GridEXSortKey() { }
        public GridEXSortKey(GridEXColumn column, SortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
        public GridEXColumn Column { get; set; }
        public SortOrder SortOrder { get; set; } = SortOrder.Ascending;
    }
    public class GridEXSortKeyCollection : GridEXItemList<GridEXSortKey>
    {
        public GridEXSortKey Add(GridEXColumn column, SortOrder order) => Add(new GridEXSortKey(column, order));
    }

    public class GridEXGroup
    {
        public GridEXGroup() { }
        public GridEXGroup(GridEXColumn column) { Column = column; }
        public GridEXGroup(GridEXColumn column, SortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
        public GridEXColumn Column { get; set; }
        public SortOrder SortOrder { get; set; } = SortOrder.Ascending;
        public string GroupPrefix { get; set; }
    }
    public class GridEXGroupCollection : GridEXItemList<GridEXGroup>
    {
        public GridEXGroup Add(GridEXColumn column) => Add(new GridEXGroup(column));
        public GridEXGroup Add(GridEXColumn column, SortOrder order) => Add(new GridEXGroup(column, order));
    }

    public class GridEXValueListItem
    {
        public GridEXValueListItem() { }
        public GridEXValueListItem(object value, string text) { Value = value; Text = text; }
        public object Value { get; set; }
        public string Text { get; set; } = "";
        public override string ToString() => Text;
    }
    public class GridEXValueListItemCollection : GridEXItemList<GridEXValueListItem>
    {
        public GridEXValueListItem Add(object value, string text) => Add(new GridEXValueListItem(value, text));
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
        internal GridEXValueListItem ByValue(object value)
        {
            foreach (var i in items) if (Equals(i.Value, value) || Convert.ToString(i.Value) == Convert.ToString(value)) return i;
            return null;
        }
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
