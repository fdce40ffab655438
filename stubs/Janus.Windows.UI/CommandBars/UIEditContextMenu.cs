// Stands in for the edit menu of the Janus command manager (UICommandManager.EditContextMenu):
// the controls it is set on get a context menu with Undo, Cut, Copy, Paste, Delete and Select All
// that act on the control's text box, or on the text box focused inside it.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.UI.CommandBars
{
    public class UIEditContextMenu : Component, ISupportInitialize
    {
        private ContextMenuStrip menu;
        private readonly Dictionary<Control, ContextMenuStrip> previous = new Dictionary<Control, ContextMenuStrip>();

        public void SetUseJanusEditMenu(Control control, bool value)
        {
            if (value && !previous.ContainsKey(control))
            {
                previous[control] = control.ContextMenuStrip;
                control.ContextMenuStrip = Menu;
            }
            else if (!value && previous.TryGetValue(control, out ContextMenuStrip old))
            {
                control.ContextMenuStrip = old;
                previous.Remove(control);
            }
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        private ContextMenuStrip Menu
        {
            get
            {
                if (menu != null) return menu;
                menu = new ContextMenuStrip();
                ToolStripItem undo = menu.Items.Add("Undo", null, (s, e) => Target?.Undo());
                menu.Items.Add(new ToolStripSeparator());
                ToolStripItem cut = menu.Items.Add("Cut", null, (s, e) => Target?.Cut());
                ToolStripItem copy = menu.Items.Add("Copy", null, (s, e) => Target?.Copy());
                ToolStripItem paste = menu.Items.Add("Paste", null, (s, e) => Target?.Paste());
                ToolStripItem delete = menu.Items.Add("Delete", null, (s, e) => { if (Target != null) Target.SelectedText = ""; });
                menu.Items.Add(new ToolStripSeparator());
                ToolStripItem selectAll = menu.Items.Add("Select All", null, (s, e) => Target?.SelectAll());
                menu.Opening += (s, e) =>
                {
                    TextBoxBase box = Target;
                    bool editable = box != null && !box.ReadOnly && box.Enabled;
                    bool selected = box != null && box.SelectionLength > 0;
                    undo.Enabled = editable && box.CanUndo;
                    cut.Enabled = editable && selected;
                    delete.Enabled = editable && selected;
                    copy.Enabled = selected;
                    paste.Enabled = editable && Clipboard.ContainsText();
                    selectAll.Enabled = box != null && box.TextLength > 0;
                };
                return menu;
            }
        }

        private TextBoxBase Target
        {
            get
            {
                Control control = menu.SourceControl;
                while (control != null && !(control is TextBoxBase))
                    control = (control as ContainerControl)?.ActiveControl ?? FocusedChild(control);
                return (TextBoxBase)control;
            }
        }

        private static Control FocusedChild(Control control)
        {
            foreach (Control child in control.Controls)
                if (child.ContainsFocus) return child;
            return null;
        }
    }
}
