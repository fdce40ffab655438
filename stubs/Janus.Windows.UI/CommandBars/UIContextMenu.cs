// Stands in for the Janus command bars' UIContextMenu: a ContextMenuStrip that shows its commands
// and raises CommandClick with the clicked command.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.UI.CommandBars
{
    public class UIContextMenu : ContextMenuStrip, ISupportInitialize
    {
        public UIContextMenu()
        {
            Commands = new UICommandCollection(this);
            Commands.ListChanged += (sender, e) => Rebuild();
        }

        public event CommandEventHandler CommandClick;

        public UICommandCollection Commands { get; }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        // Opens at the mouse pointer over control.
        public void Show(Control control)
        {
            Show(control, control.PointToClient(Cursor.Position));
        }

        private void Rebuild()
        {
            List<ToolStripItem> old = new List<ToolStripItem>();
            foreach (ToolStripItem item in Items) old.Add(item);
            Items.Clear();
            foreach (ToolStripItem item in old) item.Dispose();
            foreach (UICommand command in Commands) Items.Add(command.CreateItem(this, true));
        }

        internal void OnCommandClick(CommandEventArgs e)
        {
            CommandClick?.Invoke(this, e);
        }
    }
}
