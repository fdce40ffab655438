// Stands in for the Janus edit controls' UIComboBox, UIComboBoxItem and the item collection: a
// Windows Forms ComboBox whose items carry a Value and a Text. Items are added as UIComboBoxItems
// or come from a DataSource through ValueMember and DisplayMember (the item's DataRow is then the
// bound row). SelectedValue selects the item whose Value equals the one given, converted to the
// item value's type where they differ. A text set in code that no item holds is kept and shown, also
// in a drop-down list. ReadOnly refuses keys and the drop-down. Visual settings are plain properties.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using Janus.Windows.UI;

namespace Janus.Windows.EditControls
{
    public class UIComboBox : ComboBox
    {
        private readonly Dictionary<object, UIComboBoxItem> boundItems = new Dictionary<object, UIComboBoxItem>();

        public UIComboBox()
        {
            Items = new UIComboBoxItemCollection(this);
            DropDownStyle = ComboBoxStyle.DropDown;
        }

        public event EventHandler SelectedItemChanged;

        public new UIComboBoxItemCollection Items { get; }

        public ComboStyle ComboStyle
        {
            get { return DropDownStyle == ComboBoxStyle.DropDownList ? ComboStyle.DropDownList : ComboStyle.Combo; }
            set
            {
                DropDownStyle = value == ComboStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
                DrawMode = value == ComboStyle.DropDownList ? DrawMode.OwnerDrawFixed : DrawMode.Normal;
            }
        }

        // A text set in code that no item holds is kept and shown while no item is selected, as the Janus
        // combo keeps it, also in a drop-down list (where the Windows Forms combo drops it); a drop-down
        // list draws its items and that text itself. An empty text empties it (Mono's drop-down list kept the text of
        // the item it last showed).
        private string keptText;

        public override string Text
        {
            get { return keptText != null && SelectedIndex < 0 ? keptText : base.Text; }
            set
            {
                string before = Text, baseBefore = base.Text;
                base.Text = value;
                keptText = DropDownStyle == ComboBoxStyle.DropDownList && SelectedIndex < 0 ? value ?? "" : null;
                Invalidate();
                if (base.Text == baseBefore && Text != before) OnTextChanged(EventArgs.Empty);
            }
        }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            e.DrawBackground();
            string text = e.Index >= 0 ? GetItemText(base.Items[e.Index]) : Text;
            TextRenderer.DrawText(e.Graphics, text, e.Font, e.Bounds, e.ForeColor, TextFormatFlags.Left | TextFormatFlags.VerticalCenter);
            e.DrawFocusRectangle();
            base.OnDrawItem(e);
        }

        public bool ReadOnly { get; set; }

        public bool HasText { get; set; } = true;

        public VisualStyle VisualStyle { get; set; }

        public UI.BorderStyle BorderStyle { get; set; }

        public TextAlignment TextAlignment { get; set; }

        // The edit part of the combo: the combo carries its selection members itself.
        public ComboBox TextBox
        {
            get { return this; }
        }

        // -1 leaves nothing selected, also in a bound list (where a first -1 may fall back on
        // the bound position).
        public new int SelectedIndex
        {
            get { return base.SelectedIndex; }
            set
            {
                base.SelectedIndex = value;
                if (value == -1 && base.SelectedIndex != -1) base.SelectedIndex = -1;
            }
        }

        // Nothing when no item is selected.
        public new UIComboBoxItem SelectedItem
        {
            get { return SelectedIndex < 0 || SelectedIndex >= Items.Count ? null : Items[SelectedIndex]; }
            set { SelectedIndex = value == null ? -1 : Items.IndexOf(value); }
        }

        public new object SelectedValue
        {
            get { return SelectedItem?.Value; }
            set { SelectedIndex = Items.IndexOfValue(value); }
        }

        internal UIComboBoxItem ItemAt(int index)
        {
            object entry = base.Items[index];
            if (entry is UIComboBoxItem item) return item;
            if (!boundItems.TryGetValue(entry, out item))
            {
                item = new UIComboBoxItem { Owner = this, DataRow = entry };
                boundItems[entry] = item;
            }
            return item;
        }

        internal object ValueOf(object row)
        {
            return FilterItemOnProperty(row, ValueMember);
        }

        internal ObjectCollection BaseItems
        {
            get { return base.Items; }
        }

        // Binding a list raises no selection change (the callers choose the item once the list is in; the
        // Windows Forms combo moves to the first row as it binds, or as it gets its binding context).
        private bool binding;

        protected override void OnDataSourceChanged(EventArgs e)
        {
            boundItems.Clear();
            binding = true;
            try { base.OnDataSourceChanged(e); } finally { binding = false; }
        }

        protected override void OnBindingContextChanged(EventArgs e)
        {
            binding = true;
            try { base.OnBindingContextChanged(e); } finally { binding = false; }
        }

        // A list given before the combo had a parent is bound once it has one, as the Windows Forms combo binds when its
        // parent gives it a binding context (Mono's waited for its handle, so a combo made in code and added later, on a
        // tab not yet shown, listed nothing).
        protected override void OnParentChanged(EventArgs e)
        {
            base.OnParentChanged(e);
            if (Parent != null && DataSource != null && base.Items.Count == 0) OnBindingContextChanged(EventArgs.Empty);
        }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            if (binding) return;
            if (SelectedIndex >= 0) keptText = null;
            base.OnSelectedIndexChanged(e);
            SelectedItemChanged?.Invoke(this, e);
        }

        // A read-only combo keeps its selection: keys (but Tab) and the wheel do not reach it.
        protected override void OnKeyDown(KeyEventArgs e)
        {
            if (ReadOnly && e.KeyCode != Keys.Tab)
            {
                e.Handled = true;
                e.SuppressKeyPress = true;
                return;
            }
            base.OnKeyDown(e);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            if (!ReadOnly) base.OnMouseWheel(e);
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (ReadOnly) e.Handled = true;
        }

        protected override void OnDropDown(EventArgs e)
        {
            base.OnDropDown(e);
            if (ReadOnly) BeginInvoke((MethodInvoker)(() => DroppedDown = false));
        }
    }

    public class UIComboBoxItem
    {
        private string text;
        private object value;
        private bool valueSet;

        public UIComboBoxItem()
        {
        }

        internal UIComboBoxItem(string text, object value)
        {
            Text = text;
            Value = value;
        }

        public string Text
        {
            get { return text ?? (Owner != null && DataRow != null ? Owner.GetItemText(DataRow) : ""); }
            set { text = value; }
        }

        public object Value
        {
            get { return valueSet || Owner == null || DataRow == null ? value : Owner.ValueOf(DataRow); }
            set { this.value = value; valueSet = true; }
        }

        // The bound row (a DataRowView for a DataTable or DataView source); Nothing for an added item.
        public object DataRow { get; internal set; }

        public UIFormatStyle FormatStyle { get; } = new UIFormatStyle();

        internal UIComboBox Owner { get; set; }

        public override string ToString()
        {
            return Text;
        }
    }

    public class UIComboBoxItemCollection : IEnumerable
    {
        private readonly UIComboBox owner;

        internal UIComboBoxItemCollection(UIComboBox owner)
        {
            this.owner = owner;
        }

        public int Count
        {
            get { return owner.BaseItems.Count; }
        }

        public UIComboBoxItem this[int index]
        {
            get { return owner.ItemAt(index); }
        }

        // The item whose Value is value; Nothing when there is none.
        public UIComboBoxItem this[string value]
        {
            get
            {
                int index = IndexOfValue(value);
                return index < 0 ? null : owner.ItemAt(index);
            }
        }

        public UIComboBoxItem Add(UIComboBoxItem item)
        {
            owner.BaseItems.Add(item);
            return item;
        }

        public UIComboBoxItem Add(string text, object value)
        {
            return Add(new UIComboBoxItem(text, value));
        }

        public void AddRange(UIComboBoxItem[] items)
        {
            owner.BaseItems.AddRange(items);
        }

        public void Clear()
        {
            owner.BaseItems.Clear();
        }

        internal int IndexOf(UIComboBoxItem item)
        {
            for (int i = 0; i < Count; i++)
                if (owner.ItemAt(i) == item) return i;
            return -1;
        }

        internal int IndexOfValue(object value)
        {
            for (int i = 0; i < Count; i++)
                if (SameValue(owner.ItemAt(i).Value, value)) return i;
            return -1;
        }

        private static bool SameValue(object itemValue, object value)
        {
            if (itemValue == null || value == null) return false;
            if (itemValue.Equals(value)) return true;
            if (!(itemValue is IConvertible) || !(value is IConvertible) || itemValue is DBNull || value is DBNull) return false;
            try
            {
                return itemValue.Equals(Convert.ChangeType(value, itemValue.GetType()));
            }
            catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is OverflowException)
            {
                return false;
            }
        }

        public IEnumerator GetEnumerator()
        {
            for (int i = 0; i < Count; i++) yield return owner.ItemAt(i);
        }
    }
}
