// Stand-in for the Janus GridEX rows and cells (Janus.Windows.GridEX: GridEXRow, GridEXCell, GridEXCellCollection,
// GridEXSelectedItem and its collection) and the grid's event arguments: a row wraps one item of the bound list (or a
// group header, or the new-record row).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;

namespace Janus.Windows.GridEX
{
    public class GridEXRow
    {
        internal readonly GridEX grid;
        internal Dictionary<string, object> pending; // values typed into the new-record row
        internal object addedAs; // the bound item the new-record row was added as
        internal bool formatted; // FormattingRow has been raised for the row as it now stands
        /// <summary>For a group header row, the caption it shows (column caption and value).</summary>
        public string GroupCaption { get; internal set; } = "";
        internal GridEXRow(GridEX grid, RowType type, object dataRow)
        {
            this.grid = grid; RowType = type; DataRow = dataRow; Cells = new GridEXCellCollection(this);
        }
        public RowType RowType { get; }
        /// <summary>The bound item (a DataRowView for a DataTable).</summary>
        public object DataRow { get; }
        public int Position { get; internal set; }
        public int RowIndex => Position;
        public GridEXCellCollection Cells { get; }
        public void BeginEdit() { (DataRow as IEditableObject)?.BeginEdit(); }
        public void EndEdit() { (DataRow as IEditableObject)?.EndEdit(); }

        internal object GetValue(GridEXColumn column)
        {
            if (RowType == RowType.NewRecord) return pending != null && pending.TryGetValue(column.Key, out var v) ? v : null;
            // An unbound column gives null here. A value set on one goes to a data property named
            // by the column's key if the list has one, and is dropped otherwise. Janus instead
            // keeps unbound cell values in the row, such as those set in LoadingRow.
            if (DataRow == null || !column.Bound) return null;
            return grid.FindProperty(column.DataMember.Length > 0 ? column.DataMember : column.Key)?.GetValue(DataRow);
        }

        internal void SetValue(GridEXColumn column, object value)
        {
            if (RowType == RowType.NewRecord) { (pending ?? (pending = new Dictionary<string, object>()))[column.Key] = value; return; }
            var prop = grid.FindProperty(column.DataMember.Length > 0 ? column.DataMember : column.Key);
            if (prop == null || DataRow == null) return;
            object v = value;
            if (v == null) v = DBNull.Value;
            else if (v is string s && s.Length == 0 && prop.PropertyType != typeof(string)) v = column.EmptyStringValue ?? DBNull.Value;
            else if (!(v is DBNull) && !prop.PropertyType.IsInstanceOfType(v))
            {
                var t = Nullable.GetUnderlyingType(prop.PropertyType) ?? prop.PropertyType;
                if (t != typeof(object)) v = Convert.ChangeType(v, t);
            }
            // A value written outside a BeginEdit/EndEdit of the caller's is committed at once.
            bool editing = DataRow is DataRowView drv && drv.IsEdit;
            prop.SetValue(DataRow, v);
            if (!editing && DataRow is DataRowView done) done.EndEdit();
            grid.Invalidate(true);
        }
    }

    public class GridEXCell
    {
        private readonly GridEXRow row;
        private readonly GridEXColumn column;
        private string text;
        internal GridEXCell(GridEXRow row, GridEXColumn column) { this.row = row; this.column = column; }
        public object Value { get => row.GetValue(column); set => row.SetValue(column, value); }
        /// <summary>The value as the grid shows it (value list text, format string), unless a text was set to show instead.</summary>
        public string Text { get => text ?? column.FormatValue(Value); set => text = value; }
        public Image Image { get; set; }
        public GridEXFormatStyle FormatStyle { get; set; }
    }

    public class GridEXCellCollection
    {
        private readonly GridEXRow row;
        private readonly Dictionary<GridEXColumn, GridEXCell> cells = new Dictionary<GridEXColumn, GridEXCell>();
        internal GridEXCellCollection(GridEXRow row) { this.row = row; }
        public GridEXCell this[GridEXColumn column]
        {
            get
            {
                if (column == null) throw new ArgumentNullException(nameof(column));
                if (!cells.TryGetValue(column, out var c)) cells[column] = c = new GridEXCell(row, column);
                return c;
            }
        }
        public GridEXCell this[string key] =>
            this[row.grid.RootTable.Columns[key] ?? throw new ArgumentException("No column '" + key + "' in the grid.", nameof(key))];
        public GridEXCell this[int index] => this[row.grid.RootTable.Columns[index]];
    }

    public class GridEXSelectedItem
    {
        private readonly GridEX grid;
        internal GridEXSelectedItem(GridEX grid, int position) { this.grid = grid; Position = position; }
        internal int Position { get; }
        public RowType RowType => grid.GetRow(Position).RowType;
        public GridEXRow GetRow() => grid.GetRow(Position);
    }

    public class GridEXSelectedItemCollection : IEnumerable<GridEXSelectedItem>
    {
        private readonly GridEX grid;
        internal GridEXSelectedItemCollection(GridEX grid) { this.grid = grid; }
        private List<GridEXSelectedItem> Items()
        {
            var l = new List<GridEXSelectedItem>();
            foreach (int p in grid.SelectedPositions()) l.Add(new GridEXSelectedItem(grid, p));
            return l;
        }
        public int Count => Items().Count;
        public GridEXSelectedItem this[int index] => Items()[index];
        public void Clear() => grid.ClearSelection();
        public void Add(int position) => grid.SelectRow(position);
        public IEnumerator<GridEXSelectedItem> GetEnumerator() => Items().GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class ColumnActionEventArgs : EventArgs
    {
        internal ColumnActionEventArgs(GridEXColumn column) { Column = column; }
        public GridEXColumn Column { get; }
    }
    public class EditingCellEventArgs : CancelEventArgs
    {
        internal EditingCellEventArgs(GridEXColumn column) { Column = column; }
        public GridEXColumn Column { get; }
    }
    public class UpdatingCellEventArgs : CancelEventArgs
    {
        internal UpdatingCellEventArgs(GridEXColumn column, object initialValue, object value) { Column = column; InitialValue = initialValue; Value = value; }
        public GridEXColumn Column { get; }
        public object InitialValue { get; }
        public object Value { get; set; }
    }
    /// <summary>Typed text about to be stored: ConvertedValue is the text read as the column's Type, ParseException why it could not be.</summary>
    public class ParseEditValueEventArgs : EventArgs
    {
        internal ParseEditValueEventArgs(GridEXColumn column, string value)
        {
            Column = column; Value = value;
            var t = Nullable.GetUnderlyingType(column.Type) ?? column.Type;
            if (value.Trim().Length == 0) { ConvertedValue = ""; return; }
            if (string.Equals(column.InputMask, "Number", StringComparison.OrdinalIgnoreCase) && !double.TryParse(value, out _))
            { ParseException = new FormatException("'" + value + "' is not a number."); return; }
            try { ConvertedValue = t == typeof(object) || t == typeof(string) ? value : Convert.ChangeType(value, t); }
            catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is OverflowException) { ParseException = ex; }
        }
        public GridEXColumn Column { get; }
        public string Value { get; }
        public object ConvertedValue { get; set; }
        public Exception ParseException { get; set; }
    }
    public class RowLoadEventArgs : EventArgs
    {
        internal RowLoadEventArgs(GridEXRow row) { Row = row; }
        public GridEXRow Row { get; }
    }
    public class RowActionEventArgs : EventArgs
    {
        internal RowActionEventArgs(GridEXRow row) { Row = row; }
        public GridEXRow Row { get; }
    }
    public class RowActionCancelEventArgs : CancelEventArgs
    {
        internal RowActionCancelEventArgs(GridEXRow row) { Row = row; }
        public GridEXRow Row { get; }
    }
    public delegate void ColumnActionEventHandler(object sender, ColumnActionEventArgs e);
    public delegate void EditingCellEventHandler(object sender, EditingCellEventArgs e);
    public delegate void UpdatingCellEventHandler(object sender, UpdatingCellEventArgs e);
    public delegate void ParseEditValueEventHandler(object sender, ParseEditValueEventArgs e);
    public delegate void RowLoadEventHandler(object sender, RowLoadEventArgs e);
    public delegate void RowActionEventHandler(object sender, RowActionEventArgs e);
    public delegate void RowActionCancelEventHandler(object sender, RowActionCancelEventArgs e);
}
