// Stands in for the Janus command bars' UICommandManager: holds the form's commands and command
// bars, and raises CommandClick for a command clicked in any of its bars or menus. Customizing
// settings are plain properties.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.UI.CommandBars
{
    public class UICommandManager : Component, ISupportInitialize
    {
        public UICommandManager()
        {
            Commands = new UICommandCollection(this);
            CommandBars = new UICommandBarCollection(this);
            EditContextMenu = new UIEditContextMenu();
        }

        public UICommandManager(IContainer container) : this()
        {
            container?.Add(this);
        }

        public event CommandEventHandler CommandClick;

        public UICommandCollection Commands { get; }

        public UICommandBarCollection CommandBars { get; }

        public UIEditContextMenu EditContextMenu { get; }

        public Control ContainerControl { get; set; }

        public ImageList ImageList { get; set; }

        public Guid Id { get; set; }

        public UIRebar TopRebar { get; set; }

        public UIRebar BottomRebar { get; set; }

        public UIRebar LeftRebar { get; set; }

        public UIRebar RightRebar { get; set; }

        public bool LockCommandBars { get; set; }

        public InheritableBoolean AllowClose { get; set; }

        public InheritableBoolean AllowCustomize { get; set; }

        public InheritableBoolean ShowAddRemoveButton { get; set; }

        public InheritableBoolean ShowCustomizeButton { get; set; }

        // Commands with items on show, refreshed when the command of their Key changes.
        internal HashSet<UICommand> Shown { get; } = new HashSet<UICommand>();

        public void BeginInit()
        {
        }

        public void EndInit()
        {
            foreach (UICommandBar bar in CommandBars) bar.Rebuild();
        }

        internal void OnCommandClick(CommandEventArgs e)
        {
            CommandClick?.Invoke(this, e);
        }
    }
}
