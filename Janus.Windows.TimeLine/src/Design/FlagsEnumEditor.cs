/*
 * Edits a flags enum value in a designer drop-down. EditValue gets the editor service and picks
 * which ThemedArea or AllowItemDrag values act as the "none" and "all" entries. It then fills a
 * CheckedListBox with every enum value, checked to match the current bits, and shows it. While the
 * list is open, listBox_ItemCheck uses those two stored entries to keep the other check marks
 * consistent, so the fields must be set before the drop-down opens. After it closes, the checked
 * items are ORed back into a value of the original enum type.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Windows.Forms.ComponentModel;

namespace Janus.Windows.TimeLine.Design
{
    /// <summary>
	/// Summary for FlagsEnumEditor.
	/// </summary>
	[Browsable(false)]
	[EditorBrowsable(EditorBrowsableState.Advanced)]
	public class FlagsEnumEditor : UITypeEditor
	{
        #region Private Members

        #region "Write" Instance Variables

        /// <summary>
        /// Entry that listBox_ItemCheck treats as "none". It is assigned only for ThemedArea and
        /// AllowItemDrag values.
        /// </summary>
        private object _temporaryCheckedAllItem = null;
        /// <summary>
        /// Entry that listBox_ItemCheck treats as "all". Like the "none" entry, it is assigned in
        /// EditValue before the list is shown.
        /// </summary>
        private object _temporaryCheckedItem;
        /// <summary>
        /// Service taken from the provider on each edit; it shows the list as a drop-down under the
        /// property grid row.
        /// </summary>
        private IWindowsFormsEditorService _editorService = null;

        #endregion

        #endregion

        #region Private Methods

        /// <summary>
        /// Adds every value in the order Enum.GetValues returns it, so index i in the array matches
        /// index i in the list that SetItemChecked uses. A nonzero item is checked when all its
        /// bits are set in value. For example, with value 5, item 4 gives 5&amp;4=4 and is checked,
        /// item 2 gives 0 and is not, and item 6 gives 4≠6 and is not. A zero item is checked only
        /// when value itself is 0. The int casts need an int-based enum; otherwise the exception is
        /// shown in a message box.
        /// </summary>
        private void InitializeComponent(object value, CheckedListBox listBox)
        {
            try
            {
                Type type = value.GetType();
                Array items = Enum.GetValues(type);
                for (int i = 0; i < items.Length; i++)
                {
                    listBox.Items.Add(items.GetValue(i));
                    if ((int)items.GetValue(i) !=(int) 0)
                    {
                        if ((((int)value) & (int)(items.GetValue(i))) ==(int)( items.GetValue(i)))
                        {
                            listBox.SetItemChecked(i, true);
                        }
                    }
                    else if ((int)value ==(int) 0)
                    {
                        listBox.SetItemChecked(i, true);
                    }
                }

                listBox.BorderStyle = System.Windows.Forms.BorderStyle.None;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }

        #endregion

        #region Public Methods

        /// <summary>
        /// Returns value unchanged when the context, instance, provider or service is missing. Any
        /// exception is shown to the user, and the method then returns null.
        /// </summary>
        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            try
            {
                if (context != null && context.Instance != null && provider != null)
                {
                    _editorService =
                        (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
                    if (_editorService != null)
                    {
                        // Only these two enum types get "none"/"all" entries; other types keep
                        // whatever the fields held before.
                        if (value.GetType() == typeof(ThemedArea))
                        {
                            _temporaryCheckedAllItem = ThemedArea.None;
                            _temporaryCheckedItem = ThemedArea.All;
                        }
                        else if (value.GetType() == typeof(AllowItemDrag))
                        {
                            _temporaryCheckedAllItem = AllowItemDrag.None;
                            _temporaryCheckedItem = AllowItemDrag.All;
                        }
                        // With CheckOnClick, one click toggles an item. The handler is attached
                        // before InitializeComponent, so the initial SetItemChecked calls also
                        // pass through listBox_ItemCheck.
                        CheckedListBox listBox = new CheckedListBox();
                        listBox.CheckOnClick = true;
                        listBox.ItemCheck += new ItemCheckEventHandler(listBox_ItemCheck);
                        this.InitializeComponent(value, listBox);
                        // Blocks until the drop-down closes; the list is read only after that.
                        _editorService.DropDownControl(listBox);
                        // Starts from 0 and ORs in each checked day, so Monday(1) plus Tuesday(2)
                        // gives 3. If nothing is checked, the result is Monday.
                        if (value.GetType() == typeof(DayOfWeek))
                        {
                            DayOfWeek newValue = 0;
                            if (listBox.CheckedItems.Count == 0)
                                newValue = DayOfWeek.Monday;
                            for (int i = 0; i < listBox.CheckedItems.Count; i++)
                            {
                                newValue |= (DayOfWeek)listBox.CheckedItems[i];
                            }
                            value = newValue;
                        }
                        else if (value.GetType() == typeof(ThemedArea))
                        {
                            // Starting from None means an empty selection yields None.
                            ThemedArea newValue = ThemedArea.None;
                            for (int i = 0; i < listBox.CheckedItems.Count; i++)
                            {
                                newValue |= (ThemedArea)(listBox.CheckedItems[i]);
                            }
                            value = newValue;

                        }
                        else if (value.GetType() == typeof(AllowItemDrag))
                        {
                            AllowItemDrag newValue = AllowItemDrag.None;
                            for (int i = 0; i < listBox.CheckedItems.Count; i++)
                            {
                                newValue |= (AllowItemDrag)(listBox.CheckedItems[i]);
                            }
                            value = newValue;
                        }
                    }
                }

                // For enum types not listed above, the list is shown but the original value comes
                // back unchanged.
                return value;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
                return null;
            }
        }

        /// <summary>
        /// Offers the drop-down only when there is an instance being edited.
        /// </summary>
        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            if (context != null && context.Instance !=null)
                return UITypeEditorEditStyle.DropDown;

            return base.GetEditStyle(context);
        }

        #endregion

        /// <summary>
        /// ItemCheck fires before the state changes, so e.NewValue is the pending state. Checking
        /// "all" checks every entry except "none", which is cleared. Checking "none" clears every
        /// other entry. Changing any other entry clears the first and last rows. Unchecking "all"
        /// or "none" changes nothing else.
        /// </summary>
        void listBox_ItemCheck(object sender, ItemCheckEventArgs e)
        {
            CheckedListBox _sender = ((CheckedListBox)sender);
            if (_sender.Items[e.Index].GetType() == typeof(ThemedArea) ||
                _sender.Items[e.Index].GetType()== typeof(AllowItemDrag))
            {
                if (Comparer.Default.Compare(_temporaryCheckedItem, _sender.Items[e.Index])== 0)
                {
                    if (e.NewValue == CheckState.Checked)
                    {
                        for (int i = 0; i < _sender.Items.Count; i++)
                        {
                            if (Comparer.Default.Compare(_sender.Items[i], _temporaryCheckedAllItem)== 0)
                                _sender.SetItemChecked(i, false);
                            else if (Comparer.Default.Compare(_sender.Items[i], _temporaryCheckedItem)!= 0)
                                _sender.SetItemChecked(i, true);
                        }
                    }
                }
                else if (Comparer.Default.Compare(_sender.Items[e.Index], _temporaryCheckedAllItem)== 0)
                {
                    if (e.NewValue == CheckState.Checked)
                    {
                        for (int i = 0; i < _sender.Items.Count; i++)
                        {
                            if (Comparer.Default.Compare(_sender.Items[i], _temporaryCheckedAllItem)!= 0)
                                _sender.SetItemChecked(i, false);
                        }
                    }
                }
                else
                {
                    // Unchecks the first and last rows of the list.
                    _sender.SetItemChecked(0, false);
                    _sender.SetItemChecked(_sender.Items.Count - 1, false);
                }
            }
        }
    }
}
