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
        private LogicalOperator joinedBy;
        public GridEXFilterCondition() { }
        public GridEXFilterCondition(GridEXColumn column, ConditionOperator conditionOperator, object value1)
        { Column = column; ConditionOperator = conditionOperator; Value1 = value1; }
        internal GridEXColumn Column { get; }
        internal ConditionOperator ConditionOperator { get; set; }
        internal object Value1 { get; }
        public void AddCondition(GridEXFilterCondition condition) => AddCondition(LogicalOperator.And, condition);
        public void AddCondition(LogicalOperator logicalOperator, GridEXFilterCondition condition)
        { condition.joinedBy = logicalOperator; conditions.Add(condition); }

        /// <summary>True when the row fits: its own test (if it names a column), then the added conditions left to right.</summary>
        internal bool Evaluate(GridEXRow row)
        {
            bool? result = null;
            if (Column != null) result = Test(row.Cells[Column].Value);
            foreach (var c in conditions)
            {
                bool r = c.Evaluate(row);
                result = result == null ? r : (c.joinedBy == LogicalOperator.Or ? result.Value || r : result.Value && r);
            }
            return result ?? true;
        }

        private bool Test(object value)
        {
            string s = Convert.ToString(value, CultureInfo.CurrentCulture), t = Convert.ToString(Value1, CultureInfo.CurrentCulture);
            switch (ConditionOperator)
            {
                case ConditionOperator.NotIsEmpty: return s.Length > 0;
                case ConditionOperator.BeginsWith: return s.StartsWith(t, StringComparison.CurrentCultureIgnoreCase);
                case ConditionOperator.Contains: return s.IndexOf(t, StringComparison.CurrentCultureIgnoreCase) >= 0;
                default: return Compare(value, Value1) == 0;
            }
        }

        /// <summary>Compares two values as booleans, dates or numbers where both read so, else as text.</summary>
        internal static int Compare(object a, object b)
        {
            bool an = a == null || a is DBNull, bn = b == null || b is DBNull;
            if (an || bn) return an && bn ? 0 : (an ? -1 : 1);
            if ((a is bool || b is bool) && TryBool(a, out bool x) && TryBool(b, out bool y)) return x.CompareTo(y);
            if ((a is DateTime || b is DateTime) && DateTime.TryParse(Convert.ToString(a), out var da) && DateTime.TryParse(Convert.ToString(b), out var db))
                return da.CompareTo(db);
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
        public GridEXFormatCondition(GridEXColumn column, ConditionOperator conditionOperator, object value1)
            : base(column, conditionOperator, value1) { }
        internal string Key { get; set; } = "";
        public GridEXFormatStyle FormatStyle { get; } = new GridEXFormatStyle();
    }

    /// <summary>
    /// Only the fore colour and the font settings are kept and laid over a cell; the library's
    /// style has more, such as a back colour, which cannot be set here.
    /// </summary>
    public class GridEXFormatStyle
    {
        public Color ForeColor { get; set; } = Color.Empty;
        public Font Font { get; set; }
        public float FontSize { get; set; }
        public TriState FontBold { get; set; }
        public TriState FontItalic { get; set; }

        internal Font FontOver(Font baseFont)
        {
            var f = Font ?? baseFont;
            if (FontSize > 0) f = new Font(f.FontFamily, FontSize, f.Style);
            var fs = f.Style;
            if (FontBold != TriState.Empty) fs = FontBold == TriState.True ? fs | FontStyle.Bold : fs & ~FontStyle.Bold;
            if (FontItalic != TriState.Empty) fs = FontItalic == TriState.True ? fs | FontStyle.Italic : fs & ~FontStyle.Italic;
            return fs == f.Style ? f : new Font(f, fs);
        }

        /// <summary>Lays this style over a grid cell style.</summary>
        internal void ApplyTo(System.Windows.Forms.DataGridViewCellStyle style, Font baseFont)
        {
            if (!ForeColor.IsEmpty) style.ForeColor = ForeColor;
            var f = FontOver(style.Font ?? baseFont);
            if (f != (style.Font ?? baseFont)) style.Font = f;
        }
    }
}
