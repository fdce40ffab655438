// Stand-in for the Janus GridEX conditions and styles (Janus.Windows.GridEX: GridEXFilterCondition,
// GridEXFormatCondition, GridEXFormatStyle): a condition tests a row's cell, a format condition styles the rows it fits.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;

namespace Janus.Windows.GridEX
{
    public class GridEXFilterCondition
    {
        private readonly List<GridEXFilterCondition> conditions = new List<GridEXFilterCondition>();
        public GridEXFilterCondition() { }
        public GridEXFilterCondition(GridEXColumn column, ConditionOperator conditionOperator, object value1)
        { Column = column; ConditionOperator = conditionOperator; Value1 = value1; }
        public GridEXFilterCondition(GridEXColumn column, ConditionOperator conditionOperator, object value1, object value2)
            : this(column, conditionOperator, value1) { Value2 = value2; }
        public GridEXColumn Column { get; set; }
        public ConditionOperator ConditionOperator { get; set; }
        public object Value1 { get; set; }
        public object Value2 { get; set; }
        /// <summary>How this condition joins the one before it in its parent's list.</summary>
        public LogicalOperator LogicalOperator { get; set; }
        public List<GridEXFilterCondition> Conditions => conditions;
        public void AddCondition(GridEXFilterCondition condition) => AddCondition(LogicalOperator.And, condition);
        public void AddCondition(LogicalOperator logicalOperator, GridEXFilterCondition condition)
        { condition.LogicalOperator = logicalOperator; conditions.Add(condition); }

        /// <summary>True when the row fits: its own test (if it names a column), then the sub-conditions left to right.</summary>
        public bool Evaluate(GridEXRow row)
        {
            bool? result = null;
            if (Column != null) result = Test(row.Cells[Column].Value, ConditionOperator, Value1, Value2);
            foreach (var c in conditions)
            {
                bool r = c.Evaluate(row);
                result = result == null ? r : (c.LogicalOperator == LogicalOperator.Or ? result.Value || r : result.Value && r);
            }
            return result ?? true;
        }

        internal static bool Test(object value, ConditionOperator op, object v1, object v2)
        {
            bool empty = value == null || value is DBNull || Convert.ToString(value).Length == 0;
            switch (op)
            {
                case ConditionOperator.IsEmpty: return empty;
                case ConditionOperator.NotIsEmpty: return !empty;
                case ConditionOperator.IsNull: return value == null || value is DBNull;
                case ConditionOperator.NotIsNull: return !(value == null || value is DBNull);
            }
            string s = Convert.ToString(value, CultureInfo.CurrentCulture), t = Convert.ToString(v1, CultureInfo.CurrentCulture);
            switch (op)
            {
                case ConditionOperator.BeginsWith: return s.StartsWith(t, StringComparison.CurrentCultureIgnoreCase);
                case ConditionOperator.EndsWith: return s.EndsWith(t, StringComparison.CurrentCultureIgnoreCase);
                case ConditionOperator.Contains: return s.IndexOf(t, StringComparison.CurrentCultureIgnoreCase) >= 0;
                case ConditionOperator.NotContains: return s.IndexOf(t, StringComparison.CurrentCultureIgnoreCase) < 0;
                case ConditionOperator.Equal: return Compare(value, v1) == 0;
                case ConditionOperator.NotEqual: return Compare(value, v1) != 0;
                case ConditionOperator.GreaterThan: return Compare(value, v1) > 0;
                case ConditionOperator.GreaterThanOrEqualTo: return Compare(value, v1) >= 0;
                case ConditionOperator.LessThan: return Compare(value, v1) < 0;
                case ConditionOperator.LessThanOrEqualTo: return Compare(value, v1) <= 0;
                case ConditionOperator.Between: return Compare(value, v1) >= 0 && Compare(value, v2) <= 0;
            }
            return false;
        }

        /// <summary>Compares a cell value with a condition value, as numbers, dates or booleans where both read so, else as text.</summary>
        internal static int Compare(object a, object b)
        {
            bool an = a == null || a is DBNull, bn = b == null || b is DBNull;
            if (an || bn) return an && bn ? 0 : (an ? -1 : 1);
            if (a is bool || b is bool)
            {
                if (TryBool(a, out bool x) && TryBool(b, out bool y)) return x.CompareTo(y);
            }
            if (a is DateTime || b is DateTime)
            {
                if (DateTime.TryParse(Convert.ToString(a), out var x) && DateTime.TryParse(Convert.ToString(b), out var y)) return x.CompareTo(y);
            }
            if (double.TryParse(Convert.ToString(a), NumberStyles.Any, CultureInfo.CurrentCulture, out double p) &&
                double.TryParse(Convert.ToString(b), NumberStyles.Any, CultureInfo.CurrentCulture, out double q)) return p.CompareTo(q);
            return string.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCultureIgnoreCase);
        }

        private static bool TryBool(object o, out bool b)
        {
            if (o is bool x) { b = x; return true; }
            var s = Convert.ToString(o);
            if (bool.TryParse(s, out b)) return true;
            if (double.TryParse(s, out double d)) { b = d != 0; return true; }
            return false;
        }
    }

    public class GridEXFormatCondition : GridEXFilterCondition
    {
        public GridEXFormatCondition() { }
        public GridEXFormatCondition(GridEXColumn column, ConditionOperator conditionOperator, object value1)
            : base(column, conditionOperator, value1) { }
        public GridEXFormatCondition(GridEXColumn column, ConditionOperator conditionOperator, object value1, object value2)
            : base(column, conditionOperator, value1, value2) { }
        public string Key { get; set; } = "";
        public GridEXFormatStyle FormatStyle { get; set; } = new GridEXFormatStyle();
        /// <summary>The column styled; null styles the whole row.</summary>
        public GridEXColumn TargetColumn { get; set; }
        public bool Enabled { get; set; } = true;
    }

    public class GridEXFormatConditionCollection : GridEXItemList<GridEXFormatCondition> { }

    public class GridEXFormatStyle
    {
        public Color ForeColor { get; set; } = Color.Empty;
        public Color BackColor { get; set; } = Color.Empty;
        public Font Font { get; set; }
        public float FontSize { get; set; }
        public TriState FontBold { get; set; }
        public TriState FontItalic { get; set; }
        public TriState FontStrikeout { get; set; }
        public TriState FontUnderline { get; set; }
        public TextAlignment TextAlignment { get; set; }
        public string Key { get; set; } = "";

        /// <summary>Lays this style over a grid cell style.</summary>
        internal void ApplyTo(System.Windows.Forms.DataGridViewCellStyle style, Font baseFont)
        {
            if (!ForeColor.IsEmpty) style.ForeColor = ForeColor;
            if (!BackColor.IsEmpty) style.BackColor = BackColor;
            var font = Font ?? style.Font ?? baseFont;
            if (FontSize > 0) font = new Font(font.FontFamily, FontSize, font.Style);
            var fs = font.Style;
            fs = Flag(fs, FontBold, FontStyle.Bold); fs = Flag(fs, FontItalic, FontStyle.Italic);
            fs = Flag(fs, FontStrikeout, FontStyle.Strikeout); fs = Flag(fs, FontUnderline, FontStyle.Underline);
            if (Font != null || FontSize > 0 || fs != font.Style) style.Font = new Font(font, fs);
        }
        private static FontStyle Flag(FontStyle fs, TriState t, FontStyle f) =>
            t == TriState.True ? fs | f : t == TriState.False ? fs & ~f : fs;
    }
}
