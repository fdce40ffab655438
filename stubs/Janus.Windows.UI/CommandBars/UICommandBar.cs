// Stands in for the Janus command bars' UICommandBar and its collection: a ToolStrip (a menu bar
// for the menu types) that shows its commands as items and raises CommandClick with the clicked
// command. Row, customizing and merging settings are plain properties.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.UI.CommandBars
{
    public class UICommandBar : ToolStrip, ISupportInitialize
    {
        private UICommandManager commandManager;
        private CommandBarType commandBarType;
        private bool initializing;

        public UICommandBar()
        {
            Commands = new UICommandCollection(this);
            Commands.ListChanged += (sender, e) => Rebuild();
        }

        public event CommandEventHandler CommandClick;

        public UICommandCollection Commands { get; }

        public string Key { get; set; }

        public int RowIndex { get; set; }

        public int OriginalRowIndex { get; set; }

        public int MergeRowOrder { get; set; }

        public InheritableBoolean AllowClose { get; set; }

        public InheritableBoolean AllowCustomize { get; set; }

        public InheritableBoolean ShowAddRemoveButton { get; set; }

        public InheritableBoolean ShowCustomizeButton { get; set; }

        public UICommandManager CommandManager
        {
            get { return commandManager; }
            set { commandManager = value; Rebuild(); }
        }

        public CommandBarType CommandBarType
        {
            get { return commandBarType; }
            set { commandBarType = value; Rebuild(); }
        }

        public void BeginInit()
        {
            initializing = true;
        }

        public void EndInit()
        {
            initializing = false;
            Rebuild();
        }

        internal void Rebuild()
        {
            if (initializing) return;
            List<ToolStripItem> old = new List<ToolStripItem>();
            foreach (ToolStripItem item in Items) old.Add(item);
            Items.Clear();
            foreach (ToolStripItem item in old) item.Dispose();
            foreach (UICommand command in Commands)
                Items.Add(command.CreateItem(this, commandBarType != CommandBarType.ToolBar));
        }

        internal void OnCommandClick(CommandEventArgs e)
        {
            CommandClick?.Invoke(this, e);
        }
    }

    public class UICommandBarCollection : IEnumerable
    {
        private readonly object owner;
        private readonly List<UICommandBar> list = new List<UICommandBar>();

        internal UICommandBarCollection(object owner)
        {
            this.owner = owner;
        }

        public int Count
        {
            get { return list.Count; }
        }

        public UICommandBar this[int index]
        {
            get { return list[index]; }
        }

        // Nothing when no bar has the key.
        public UICommandBar this[string key]
        {
            get { return list.Find(bar => bar.Key == key); }
        }

        public void Add(UICommandBar bar)
        {
            list.Add(bar);
            if (owner is UICommandManager manager && bar.CommandManager == null) bar.CommandManager = manager;
            if (owner is UIRebar rebar && !rebar.Controls.Contains(bar)) rebar.Controls.Add(bar);
        }

        public void AddRange(UICommandBar[] bars)
        {
            foreach (UICommandBar bar in bars) Add(bar);
        }

        public IEnumerator GetEnumerator()
        {
            return list.GetEnumerator();
        }
    }
}
