// Stands in for the Janus command bars' UICommand and its collection: a command named by its Key,
// shown as a ToolStrip item in each bar or menu that holds it. A command in a bar or sub-menu whose
// Key names a command of the manager takes that command's text, tool tip, image, sub-commands and
// states wherever its own are left unset. Clicking the item raises Click and then CommandClick of
// the bar or menu and of the manager.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.UI.CommandBars
{
    public class UICommand : Component
    {
        private string text = "";
        private Image image;
        private int imageIndex = -1;
        private InheritableBoolean enabled, visible, isChecked;
        private CommandStyle commandStyle;
        private string toolTipText = "";
        private readonly List<ToolStripItem> items = new List<ToolStripItem>();
        private readonly Dictionary<ToolStripItem, object> roots = new Dictionary<ToolStripItem, object>();

        public UICommand(string key) : this(key, "")
        {
        }

        public UICommand(string key, string text)
        {
            Key = key;
            this.text = text ?? "";
            Commands = new UICommandCollection(this);
            Commands.ListChanged += (sender, e) => RebuildDropDowns();
        }

        public event CommandEventHandler Click;

        public string Key { get; set; }

        public string Name { get; set; }

        public UICommandCollection Commands { get; }

        public CommandType CommandType { get; set; }

        /// <summary>
        /// MergeOrder and MergeType are only stored and are never read in this stub, so no commands
        /// are merged. In Janus, these properties decide where and how a command takes part when
        /// command bars are merged.
        /// </summary>
        public int MergeOrder { get; set; }

        public CommandMergeType MergeType { get; set; }

        public string Text
        {
            get { return text == "" && Master != null ? Master.Text : text; }
            set { text = value ?? ""; Changed(); }
        }

        public string ToolTipText
        {
            get { return toolTipText == "" && Master != null ? Master.ToolTipText : toolTipText; }
            set { toolTipText = value ?? ""; Changed(); }
        }

        public Image Image
        {
            get
            {
                if (image != null) return image;
                ImageList list = Manager?.ImageList;
                if (imageIndex >= 0 && list != null && imageIndex < list.Images.Count) return list.Images[imageIndex];
                return Master?.Image;
            }
            set { image = value; Changed(); }
        }

        public int ImageIndex
        {
            get { return imageIndex; }
            set { imageIndex = value; Changed(); }
        }

        public CommandStyle CommandStyle
        {
            get { return commandStyle == CommandStyle.Default && Master != null ? Master.CommandStyle : commandStyle; }
            set { commandStyle = value; Changed(); }
        }

        public InheritableBoolean Enabled
        {
            get { return enabled; }
            set { enabled = value; Changed(); }
        }

        public InheritableBoolean Visible
        {
            get { return visible; }
            set { visible = value; Changed(); }
        }

        public InheritableBoolean Checked
        {
            get { return isChecked; }
            set { isChecked = value; Changed(); }
        }

        public bool IsEnabled
        {
            get { return Resolve(enabled, Master?.IsEnabled, true); }
            set { Enabled = value ? InheritableBoolean.True : InheritableBoolean.False; }
        }

        internal bool IsVisible
        {
            get { return Resolve(visible, Master?.IsVisible, true); }
        }

        public bool IsChecked
        {
            get { return Resolve(isChecked, Master?.IsChecked, false); }
            set { Checked = value ? InheritableBoolean.True : InheritableBoolean.False; }
        }

        // The collection, bar, menu or manager this command was added to.
        internal object Owner { get; set; }

        internal UICommandManager Manager
        {
            get
            {
                switch (Owner)
                {
                    case UICommandManager manager: return manager;
                    case UICommandBar bar: return bar.CommandManager;
                    case UICommand parent: return parent.Manager;
                    default: return null;
                }
            }
        }

        // The manager's command of the same Key, when this one is a copy of it in a bar or menu.
        internal UICommand Master
        {
            get
            {
                UICommandManager manager = Manager;
                if (manager == null || Owner == manager) return null;
                UICommand master = manager.Commands[Key];
                return master == this ? null : master;
            }
        }

        private UICommandCollection ShownCommands
        {
            get { return Commands.Count == 0 && Master != null ? Master.Commands : Commands; }
        }

        private static bool Resolve(InheritableBoolean own, bool? inherited, bool byDefault)
        {
            if (own == InheritableBoolean.True) return true;
            if (own == InheritableBoolean.False) return false;
            return inherited ?? byDefault;
        }

        // The item that shows this command in root (a bar or a context menu); inMenu for a menu
        // bar or a drop-down.
        internal ToolStripItem CreateItem(object root, bool inMenu, int depth = 0)
        {
            ToolStripItem item;
            if (CommandType == CommandType.Separator)
            {
                item = new ToolStripSeparator();
            }
            else
            {
                UICommandCollection subCommands = depth < 8 ? ShownCommands : new UICommandCollection(this);
                if (subCommands.Count > 0 || inMenu)
                {
                    ToolStripDropDownItem dropDown = inMenu ? (ToolStripDropDownItem)new ToolStripMenuItem() : new ToolStripDropDownButton();
                    foreach (UICommand sub in subCommands)
                        dropDown.DropDownItems.Add(sub.CreateItem(root, true, depth + 1));
                    item = dropDown;
                }
                else
                {
                    item = new ToolStripButton();
                }
                item.Click += (sender, e) => OnItemClick(root, (ToolStripItem)sender);
            }
            items.Add(item);
            roots[item] = root;
            Manager?.Shown.Add(this);
            Refresh(item);
            return item;
        }

        private void OnItemClick(object root, ToolStripItem item)
        {
            if (!IsEnabled || item is ToolStripDropDownItem dropDown && dropDown.HasDropDownItems) return;
            CommandEventArgs e = new CommandEventArgs(this);
            Click?.Invoke(this, e);
            if (Master != null) Master.Click?.Invoke(Master, e);
            (root as UICommandBar)?.OnCommandClick(e);
            (root as UIContextMenu)?.OnCommandClick(e);
            Manager?.OnCommandClick(e);
        }

        private void Refresh(ToolStripItem item)
        {
            item.Visible = IsVisible;
            if (item is ToolStripSeparator) return;
            item.Text = Text;
            item.ToolTipText = ToolTipText;
            item.Enabled = IsEnabled;
            item.Image = Image;
            item.DisplayStyle = CommandStyle == CommandStyle.Image && item.Image != null ? ToolStripItemDisplayStyle.Image
                : item.Image != null ? ToolStripItemDisplayStyle.ImageAndText : ToolStripItemDisplayStyle.Text;
            if (item is ToolStripButton button) button.Checked = IsChecked;
            if (item is ToolStripMenuItem menuItem) menuItem.Checked = IsChecked;
        }

        // Sub-commands added or cleared while the command is on show appear in its drop-downs and in
        // those of its copies.
        private void RebuildDropDowns()
        {
            UICommandManager manager = Manager;
            List<UICommand> shown = manager == null ? new List<UICommand> { this } : new List<UICommand>(manager.Shown);
            if (!shown.Contains(this)) shown.Add(this);
            foreach (UICommand command in shown)
            {
                if (command != this && (command.Key != Key || command.Commands.Count > 0)) continue;
                command.items.RemoveAll(item => item.IsDisposed);
                foreach (ToolStripItem item in command.items)
                {
                    if (!(item is ToolStripDropDownItem dropDown)) continue;
                    dropDown.DropDownItems.Clear();
                    foreach (UICommand sub in Commands)
                        dropDown.DropDownItems.Add(sub.CreateItem(command.roots[item], true, 1));
                }
            }
        }

        internal void RefreshItems()
        {
            items.RemoveAll(item => item.IsDisposed);
            foreach (ToolStripItem item in items) Refresh(item);
        }

        // A change shows on this command's items and on those of its copies.
        private void Changed()
        {
            UICommandManager manager = Manager;
            if (manager == null || Owner != manager)
            {
                RefreshItems();
                return;
            }
            foreach (UICommand shown in new List<UICommand>(manager.Shown))
                if (shown == this || shown.Key == Key) shown.RefreshItems();
        }
    }

    public class UICommandCollection : IEnumerable
    {
        private readonly object owner;
        private readonly List<UICommand> list = new List<UICommand>();

        internal UICommandCollection(object owner)
        {
            this.owner = owner;
        }

        internal event EventHandler ListChanged;

        public int Count
        {
            get { return list.Count; }
        }

        public UICommand this[int index]
        {
            get { return list[index]; }
        }

        // Nothing when no command has the key.
        public UICommand this[string key]
        {
            get { return list.Find(command => command.Key == key); }
        }

        public UICommand Add(UICommand command)
        {
            command.Owner = owner;
            list.Add(command);
            ListChanged?.Invoke(this, EventArgs.Empty);
            return command;
        }

        public void Clear()
        {
            list.Clear();
            ListChanged?.Invoke(this, EventArgs.Empty);
        }

        public void AddRange(UICommand[] commands)
        {
            foreach (UICommand command in commands)
            {
                command.Owner = owner;
                list.Add(command);
            }
            ListChanged?.Invoke(this, EventArgs.Empty);
        }

        public IEnumerator GetEnumerator()
        {
            return list.GetEnumerator();
        }
    }
}
