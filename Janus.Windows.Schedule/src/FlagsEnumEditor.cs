/*
 * Edits flags-style enum properties at design time through a drop-down list of check boxes.
 * EditValue gets the editor service and stores the none and all values for ThemedArea or
 * AllowAppointmentDrag in fields. It then fills a CheckedListBox through SetEditorProps and shows
 * it, and once the drop-down closes it ORs the checked items back into a value of the same type.
 * While the list is open, editor_ItemCheck uses those stored none and all values to keep the
 * special items in step with the ordinary ones, so they have to be set before the list is shown.
 */
using System;
using System.Windows.Forms.Design;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
    [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ComponentModel.Browsable(false)]
    public class FlagsEnumEditor : System.Drawing.Design.UITypeEditor
    {
        #region objs
        private Object _noneValue;     //will be either AllowAppointmentDrag.None or ThemedArea.None
        private Object _allValue;      //will be either AllowAppointmentDrag.All or  ThemedArea.All
        private System.Windows.Forms.Design.IWindowsFormsEditorService _es = null;
        #endregion //objs

        public FlagsEnumEditor()
        {
            
        }
        
        /// <summary>
        /// Adds each enum value as an item, in Enum.GetValues order, so item index i matches
        /// SetItemChecked(i). A nonzero item is checked when all its bits are set in value: for
        /// value 3, item 1 gives 3 &amp; 1 = 1 and is checked, while item 4 gives 0 and is not. The
        /// zero item is checked only when value itself is zero.
        /// </summary>
        protected virtual void SetEditorProps(object value, CheckedListBox editor)
        {
            try
            {
                Type _type = value.GetType();
                System.Array _enumValues = System.Enum.GetValues(_type);

                for (int i = 0; i < _enumValues.Length; i++)
                {
                    editor.Items.Add(_enumValues.GetValue(i));
                    
                    if ((int)_enumValues.GetValue(i) != 0)
                    {
                        // If value has selectedIndex Flag set for this item.
                        if (((int)value & (int)_enumValues.GetValue(i)) ==
                            (int)_enumValues.GetValue(i))
                        {
                            editor.SetItemChecked(i, true);
                        }
                    }
                    else if ((int)value == 0)
                    {
                        editor.SetItemChecked(i, true);
                    }
                }

                editor.BorderStyle = System.Windows.Forms.BorderStyle.None;
            }
            catch (Exception e2)
            {
                // Errors show in a message box, and the list keeps whatever items were added
                // before the failure.
                System.Windows.Forms.MessageBox.Show(e2.Message);
            }
        }
        
        public override object EditValue(System.ComponentModel.ITypeDescriptorContext context, 
            IServiceProvider provider, object value)
        {
            try
            {
                if (context != null && (context.Instance != null) && (provider != null))
                {
                    _es = (System.Windows.Forms.Design.IWindowsFormsEditorService)provider.GetService(typeof(System.Windows.Forms.Design.IWindowsFormsEditorService));
                    // Without the service no drop-down can be shown, so value falls through
                    // unchanged.
                    if (_es != null)
                    {
                        // Only these two types set the none and all fields; for ScheduleDayOfWeek
                        // the fields keep whatever an earlier edit stored, and editor_ItemCheck
                        // ignores its items.
                        if (value.GetType() == typeof(ThemedArea))
                        {
                            _noneValue = ThemedArea.None;
                            _allValue = ThemedArea.All;
                        }
                        else if (value.GetType() == typeof(AllowAppointmentDrag))
                        {
                            _noneValue = AllowAppointmentDrag.None;
                            _allValue = AllowAppointmentDrag.All;
                        }

                        CheckedListBox editor = new CheckedListBox();

                        editor.CheckOnClick = true;
                        // Because the handler is attached before SetEditorProps runs, the initial
                        // checks made there also go through it.
                        editor.ItemCheck += new ItemCheckEventHandler(editor_ItemCheck);
                        SetEditorProps(value, editor);

                        // Blocks until the user closes the drop-down, so the checked items read
                        // below are the final choice.
                        _es.DropDownControl(editor);
                        
                        if (value.GetType() == typeof(ScheduleDayOfWeek))
                        {
                            ScheduleDayOfWeek _selectedIndex = (ScheduleDayOfWeek)0;
                            
                            // An empty selection of days becomes Monday instead of zero.
                            if(editor.CheckedItems.Count==0)
                            {
                                _selectedIndex = ScheduleDayOfWeek.Monday;
                            }
                            
                            for (int i = 0; i < editor.CheckedItems.Count; i++)
                            {
                                _selectedIndex |= (ScheduleDayOfWeek)editor.CheckedItems[i];
                            }
                            value = _selectedIndex;
                        }
                        else if (value.GetType() == typeof(ThemedArea))
                        {
                            // Starting from None, each checked item's bits are ORed in, so
                            // checking only None yields None.
                            ThemedArea _selectedArea = ThemedArea.None;
                            
                            for (int i = 0; i < editor.CheckedItems.Count; i++)
                            {
                                _selectedArea |= (ThemedArea)editor.CheckedItems[i];
                            }

                            value = _selectedArea;
                        }
                        else if (value.GetType() == typeof(AllowAppointmentDrag))
                        {
                            AllowAppointmentDrag _selectedArea = AllowAppointmentDrag.None;

                            for (int i = 0; i < editor.CheckedItems.Count; i++)
                            {
                                _selectedArea |= (AllowAppointmentDrag)editor.CheckedItems[i];
                            }
                            value = _selectedArea;
                        }
                    }
                }
                // Value comes back unchanged when the context, instance, provider or service is
                // missing, or when the type is none of the three handled.
                return value;
            }
            catch(Exception e1)
            {
                System.Windows.Forms.MessageBox.Show(e1.Message);
                // A failure yields null, not the original value.
                return null;
            }
        }
        
        public override System.Drawing.Design.UITypeEditorEditStyle GetEditStyle(System.ComponentModel.ITypeDescriptorContext context)
        {
            // Drop-down style is offered under the same context condition that EditValue checks.
            if (context != null && (context.Instance != null))
            {
                return System.Drawing.Design.UITypeEditorEditStyle.DropDown;
            }
            return base.GetEditStyle(context);
        }
        
        void editor_ItemCheck(object sender, ItemCheckEventArgs e)
        {
            CheckedListBox cbl = (CheckedListBox)sender;
            object colItem = cbl.Items[e.Index];
            // Day-of-week items have no none or all entry, so their checks are not adjusted.
            if (colItem.GetType() == typeof(ThemedArea) || colItem.GetType() == typeof(AllowAppointmentDrag))
            {
                // Items are compared through Utilities.Compare against the stored none/all values of
                // the enum being edited.
                if (Utilities.Compare(_allValue, colItem,null) == 0)
                {
                    // Checking All unchecks None and checks every other item; unchecking All
                    // changes nothing else.
                    if (e.NewValue == CheckState.Checked)
                    {
                        for (int i = 0; i < cbl.Items.Count; i++)
                        {
                            if (Utilities.Compare(cbl.Items[i],_noneValue,null)==0)
                            {
                                // Each SetItemChecked call here raises ItemCheck again for that
                                // item.
                                cbl.SetItemChecked(i, false);
                            }
                            else if (Utilities.Compare(cbl.Items[i], _allValue, null) != 0)
                            {
                                cbl.SetItemChecked(i, true);
                            }
                        }
                    }
                }
                else if (Utilities.Compare(colItem, _noneValue, null) == 0)
                {
                    // Checking None unchecks every other item; unchecking None changes nothing
                    // else.
                    if (e.NewValue == CheckState.Checked)
                    {
                        for (int i = 0; i < cbl.Items.Count; i++)
                        {
                            if (Utilities.Compare(cbl.Items[i],_noneValue,null) != 0)
                            {
                                cbl.SetItemChecked(i, false);
                            }
                        }
                    }
                }
                else
                {
                    // Any change to an ordinary item unchecks the first and last list positions;
                    // because Enum.GetValues sorts by value, position 0 holds the zero value.
                    cbl.SetItemChecked(0, false);
                    cbl.SetItemChecked(cbl.Items.Count - 1, false);
                }
            }
        }
    }
}
