// Stand-in for Janus.Windows.GridEX.GridEXDropDown (a grid of rows a column or a multi-column combo picks its value
// from: ValueMember is stored, DisplayMember shown) and the grid's DropDowns collection.
using System;

namespace Janus.Windows.GridEX
{
    public class GridEXDropDown : GridEX
    {
        public string ValueMember { get; set; } = "";
        public string DisplayMember { get; set; } = "";
        public GridEXColumnCollection Columns => RootTable.Columns;

        internal object ValueAt(int position) => Field(GetRow(position), ValueMember);
        internal string DisplayAt(int position) => Convert.ToString(Field(GetRow(position), DisplayMember.Length > 0 ? DisplayMember : ValueMember));
        private object Field(GridEXRow row, string member) =>
            row == null || row.RowType != RowType.Record ? null : FindProperty(member)?.GetValue(row.DataRow);
        /// <summary>Position of the row whose ValueMember equals value, or -1.</summary>
        internal int PositionOfValue(object value)
        {
            if (value == null || value is DBNull) return -1;
            for (int i = 0; i < RowCount; i++) if (GridEXFilterCondition.Compare(ValueAt(i), value) == 0) return i;
            return -1;
        }
        /// <summary>The DisplayMember of the row whose ValueMember is value, or null.</summary>
        internal string DisplayOf(object value) { int i = PositionOfValue(value); return i < 0 ? null : DisplayAt(i); }
    }

    public class GridEXDropDownCollection : GridEXItemList<GridEXDropDown>
    {
        public GridEXDropDown Add() => Add(new GridEXDropDown());
    }
}
