/*
 * Edits a flags enum property in the property grid through a drop-down checked list. EditValue
 * records the None and All members for ThemedArea or OwnerDrawnArea, SetEditorProps fills the list
 * and ticks the members already set, and the drop-down stays open until the user closes it. While
 * it is open, editor_ItemCheck uses the two recorded members to keep None, All and the single
 * flags consistent. Afterwards the checked members are ORed into the new value.
 */
using System;
using System.Collections.Generic;
using System.Drawing.Design;
using System.Windows.Forms.Design;
using System.Windows.Forms;
using System.ComponentModel;

namespace Janus.Windows.ExplorerBar
{
    [BrowsableAttribute(false), EditorBrowsableAttribute(EditorBrowsableState.Never)]
    public class FlagsEnumEditor : UITypeEditor
    {
        /// <summary>
        /// Members that editor_ItemCheck treats specially; EditValue sets them on each call before
        /// the list is built.
        /// </summary>
        private object _noneValue;
        private object _allValue;
        private IWindowsFormsEditorService edSvc = null;

        public FlagsEnumEditor()
        {

        }

        /// <summary>
        /// Adds every enum value in the order Enum.GetValues returns, so item index i matches array
        /// index i. A nonzero member is ticked only when all its bits are in value: with value 6,
        /// member 2 is ticked (6 &amp; 2 = 2) but member 3 is not (6 &amp; 3 = 2). The zero member
        /// is ticked only when value is zero. Values are cast to int, so the enum must be
        /// int-backed.
        /// </summary>
        protected virtual void SetEditorProps(object value, CheckedListBox editor)
        {
            {
                Type t = value.GetType();
                Array ar = Enum.GetValues(t);

                for (int i = 0; i < ar.Length; i++)
                {
                    editor.Items.Add(ar.GetValue(i));
                    if ((int)(ar.GetValue(i)) != 0)
                    {
                        if (((int)value & (int)(ar.GetValue(i))) == (int)(ar.GetValue(i)))
                        {
                            editor.SetItemChecked(i, true);
                        }
                    }
                    else
                    {
                        if ((int)value == 0)
                            editor.SetItemChecked(i, true);
                    }
                }
            }
            editor.BorderStyle = System.Windows.Forms.BorderStyle.None;
        }

        /// <summary>
        /// Returns the incoming value unchanged unless an editor service is found and the type is
        /// ThemedArea or OwnerDrawnArea.
        /// </summary>
        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            if (context != null && context.Instance != null && provider != null)
            {
                // Access the Property Browser's UI display service
                this.edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));

                if (this.edSvc != null)
                {
                    if(value.GetType()==typeof(ThemedArea))
                    {
                        _noneValue = ThemedArea.None;
                        _allValue = ThemedArea.All;
                    }
                    else if(value.GetType()==typeof(OwnerDrawnArea))
                    {
                        _noneValue = OwnerDrawnArea.None;
                        _allValue = OwnerDrawnArea.All;
                    }
                    CheckedListBox editor = new CheckedListBox();
                    editor.CheckOnClick = true;
                    editor.ItemCheck += new ItemCheckEventHandler(editor_ItemCheck);

                    SetEditorProps(value, editor);
                    // DropDownControl returns only when the drop-down closes, so the checked items
                    // are read after the user has chosen.
                    edSvc.DropDownControl(editor);

                    if (value.GetType() == typeof(ThemedArea))
                    {
                        // Starting from None and ORing each checked member gives the combined
                        // flags; leaving everything unchecked yields None.
                        ThemedArea area = ThemedArea.None;
                        for (int i = 0; i < editor.CheckedItems.Count; i++)
                        {
                            area |= (ThemedArea)(editor.CheckedItems[i]);
                        }
                        value = area;
                    }
                    else if (value.GetType() == typeof(OwnerDrawnArea))
                    {
                        OwnerDrawnArea area = OwnerDrawnArea.None;
                        for (int i = 0; i < editor.CheckedItems.Count; i++)
                        {
                            area |= (OwnerDrawnArea)(editor.CheckedItems[i]);
                        }
                        value = area;
                    }
                }
                
            }
            return value;
        }
               
        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            if (context != null && context.Instance != null)
            {
                return UITypeEditorEditStyle.DropDown;
            }
            return base.GetEditStyle(context);
        }
        /// <summary>
        /// Checking All unchecks None and checks every other member; checking None unchecks all
        /// others; toggling any other member unchecks the first and last items.
        /// </summary>
        private void editor_ItemCheck(object sender, ItemCheckEventArgs e)
        {
            CheckedListBox clb = (CheckedListBox)sender;
            object comparedValue = clb.Items[e.Index];
            if (Comparer<object>.Default.Compare(_allValue, comparedValue) == 0)
            {
                if(e.NewValue==CheckState.Checked)
                {
                    for (int i = 0; i < clb.Items.Count; i++)
                    {
                        if (Comparer<object>.Default.Compare(clb.Items[i], _noneValue) == 0)
                            clb.SetItemChecked(i, false);
                        else if (Comparer<object>.Default.Compare(clb.Items[i], _allValue) != 0)
                            clb.SetItemChecked(i, true);
                    }
                }
            }
            else
            {
                if (Comparer<object>.Default.Compare(comparedValue, _noneValue) == 0)
                {
                    if (e.NewValue == CheckState.Checked)
                    {
                        for (int i = 0; i < clb.Items.Count; i++)
                        {
                            if (Comparer<object>.Default.Compare(clb.Items[i], _noneValue) != 0)
                                clb.SetItemChecked(i, false);
                        }
                    }
                }
                else
                {
                    // Relies on None being at index 0 and All at the last index, which is the
                    // sorted order Enum.GetValues gives when None is zero and All is the largest
                    // value.
                    clb.SetItemChecked(0, false);
                    clb.SetItemChecked(clb.Items.Count - 1, false);
                }
            }
        }
    }
}
