// Stand-in for the Janus GridEX edit controls (Janus.Windows.GridEX.EditControls: EditBase, EditBox, NumericEditBox,
// MultiColumnCombo), built on TextBox and ComboBox.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace Janus.Windows.GridEX.EditControls
{
    public class EditBase : TextBox
    {
        private TextAlignment alignment;
        public TextAlignment TextAlignment
        {
            get => alignment;
            set
            {
                alignment = value;
                TextAlign = value == TextAlignment.Far ? HorizontalAlignment.Right : value == TextAlignment.Center ? HorizontalAlignment.Center : HorizontalAlignment.Left;
            }
        }
        // Settings the designer makes that only style the box.
        public ControlStyle ControlStyle { get; } = new ControlStyle();
        public VisualStyle VisualStyle { get; set; }
        public Font ButtonFont { get; set; }
        public bool AutoScroll { get; set; }
        public Point AutoScrollPosition { get; set; }
        public Size AutoScrollMinSize { get; set; }
        public Size AutoScrollMargin { get; set; }
    }

    public class EditBox : EditBase { }

    /// <summary>A text box holding a number: typing a number changes Value, leaving the box shows it in FormatString.</summary>
    public class NumericEditBox : EditBase
    {
        private object value = 0m;
        private bool showing;
        public NumericEditBox() { TextAlignment = TextAlignment.Far; ShowValue(); }
        public NumericEditMode EditMode { get; set; }
        public NumericEditFormatMask FormatMask { get; set; }
        public NumericEditNullBehavior NullBehavior { get; set; }
        private string formatString = "";
        public string FormatString { get => formatString; set { formatString = value ?? ""; ShowValue(); } }
        private int decimalDigits = -1;
        public int DecimalDigits { get => decimalDigits; set { decimalDigits = value; ShowValue(); } }
        public event EventHandler ValueChanged;

        /// <summary>The number (decimal), or DBNull/0/Nothing for an empty box as NullBehavior says; Nothing set in code
        /// (as the designers set it), or an empty Text set in code (as the profile searches show an empty profile and
        /// read the box back into a string), stays Nothing under the DBNull behaviours.</summary>
        [Bindable(true)]
        public object Value
        {
            get => value;
            set
            {
                object v = value == null || value is DBNull || (value is string s && s.Trim().Length == 0) ? EmptyValue : value;
                if (value == null && v is DBNull) v = null;
                if (!(v is DBNull) && v != null)
                {
                    // A value that is no number is refused, as typed text is.
                    if (!TryParse(Convert.ToString(v, CultureInfo.CurrentCulture), out decimal d)) { ShowValue(); return; }
                    v = d;
                }
                bool changed = !Equals(this.value, v);
                this.value = v;
                ShowValue();
                if (changed) OnValueChanged(EventArgs.Empty);
            }
        }

        // Zero behaviours give 0, those naming DBNull (AllowDBNull, DBNullValue, SetToDBNull) DBNull, every other one Nothing:
        // the null ones (ValueNull, Null, SetToNull...), EmptyString, InitialValue, NoAction and those naming no empty value
        // (WholeNumbers, Value, ValueSet...). Callers write such boxes into string fields and parameters and read them as
        // numbers (the NOI calculator's WholeNumbers boxes, the investor profile, the financing quote, the commission window).
        private object EmptyValue => Has("Zero") ? (object)0m : Has("DBNull") ? DBNull.Value : null;
        private bool Has(string word) => NullBehavior.ToString().IndexOf(word, StringComparison.OrdinalIgnoreCase) >= 0;

        private void OnValueChanged(EventArgs e) => ValueChanged?.Invoke(this, e);

        private void ShowValue()
        {
            showing = true;
            try { base.Text = FormatValue(); } finally { showing = false; }
        }

        private string FormatValue()
        {
            if (value is DBNull || value == null) return "";
            var d = Convert.ToDecimal(value, CultureInfo.CurrentCulture);
            string digits = DecimalDigits >= 0 ? DecimalDigits.ToString() : "";
            string fmt = FormatString.Length > 0 ? FormatString
                : FormatMask == NumericEditFormatMask.Currency || FormatMask == NumericEditFormatMask.CurrencyFormat || FormatMask == NumericEditFormatMask.CurrencyGeneral ? "C" + digits
                : digits.Length > 0 ? "N" + digits : "G";
            return d.ToString(fmt, CultureInfo.CurrentCulture);
        }

        /// <summary>Reads typed text, or text shown in FormatString, as a number; currency signs (the culture's and those
        /// the format string writes, as the "$" of "$#,##0;($#,##0)"), group separators and brackets for negatives are allowed.</summary>
        private bool TryParse(string text, out decimal d)
        {
            text = (text ?? "").Trim();
            bool negative = text.StartsWith("(") && text.EndsWith(")");
            if (negative) text = text.Substring(1, text.Length - 2);
            text = text.Replace(CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol, "");
            foreach (char c in FormatString)
                if (char.GetUnicodeCategory(c) == UnicodeCategory.CurrencySymbol) text = text.Replace(c.ToString(), "");
            bool ok = decimal.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, out d);
            if (ok && negative) d = -d;
            return ok;
        }

        public override string Text
        {
            get => base.Text;
            set { if (TryParse(value, out decimal d)) Value = d; else if ((value ?? "").Trim().Length == 0) Value = null; else ShowValue(); }
        }

        protected override void OnTextChanged(EventArgs e)
        {
            if (!showing)
            {
                object v = TryParse(base.Text, out decimal d) ? d : base.Text.Trim().Length == 0 ? EmptyValue : value;
                if (!Equals(v, value)) { value = v; OnValueChanged(EventArgs.Empty); }
            }
            base.OnTextChanged(e);
        }

        /// <summary>Leaving the box takes the typed number; an empty box keeps the value its emptying gave, or the one set in
        /// code when the user only passed through it.</summary>
        protected override void OnValidating(CancelEventArgs e)
        {
            if (TryParse(base.Text, out decimal d)) Value = d;
            else ShowValue();
            base.OnValidating(e);
        }
    }

    /// <summary>A combo box listing the rows of a grid drop-down; Value is the ValueMember of the chosen row.</summary>
    public class MultiColumnCombo : ComboBox
    {
        private object value;
        private bool filling;
        public MultiColumnCombo() { DropDownList.RowCountChanged += (s, e) => FillItems(); }
        public GridEXDropDown DropDownList { get; } = new GridEXDropDown();
        public new object DataSource { get => DropDownList.DataSource; set { DropDownList.DataSource = value; FillItems(); } }

        /// <summary>The ValueMember of the chosen row; setting it chooses the row holding it (none when no row does).</summary>
        public object Value
        {
            get => value;
            set { this.value = value; FillItems(); }
        }

        /// <summary>Lists the drop-down's rows by their DisplayMember and chooses the one holding Value.</summary>
        private void FillItems()
        {
            filling = true;
            try
            {
                Items.Clear();
                for (int i = 0; i < DropDownList.RowCount; i++) Items.Add(DropDownList.DisplayAt(i));
                SelectedIndex = Math.Min(DropDownList.PositionOfValue(value), Items.Count - 1);
            }
            finally { filling = false; }
        }

        /// <summary>The list is read again when it opens: the drop-down's members may have been set on it directly.</summary>
        protected override void OnDropDown(EventArgs e)
        {
            FillItems();
            base.OnDropDown(e);
        }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (!filling) value = SelectedIndex < 0 ? null : DropDownList.ValueAt(SelectedIndex);
        }
    }
}
