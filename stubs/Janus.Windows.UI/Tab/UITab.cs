// Stands in for the Janus tab control (namespace Janus.Windows.UI.Tab): UITab on a TabControl,
// UITabPage on a TabPage, their page collection and TabEventArgs. TabPages holds every page;
// a page whose TabVisible is False stays in it but shows no tab. Selecting a page raises
// SelectedTabChanged; a disabled page cannot be selected. ShowTabs False hides the tab strip and
// lets the pages fill the control.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.UI.Tab
{
    public enum TabVisualStyle
    {
        Standard,
        Office2003,
        OneNote2003
    }

    public class TabEventArgs : EventArgs
    {
        public TabEventArgs(UITabPage page)
        {
            Page = page;
        }

        public UITabPage Page { get; }
    }

    public delegate void TabEventHandler(object sender, TabEventArgs e);

    public class UITab : TabControl, ISupportInitialize
    {
        private bool showTabs = true;
        private bool arranging;
        private UITabPage raisedFor;

        public UITab()
        {
            TabPages = new UITabPageCollection(this);
        }

        public event TabEventHandler SelectedTabChanged;

        public new UITabPageCollection TabPages { get; }

        public TabVisualStyle VisualStyle { get; set; }

        public UIFormatStyle TabStripFormatStyle { get; } = new UIFormatStyle();

        public bool MultiLine
        {
            get { return Multiline; }
            set { Multiline = value; }
        }

        public bool ShowTabs
        {
            get { return showTabs; }
            set
            {
                showTabs = value;
                foreach (TabPage page in base.TabPages) page.Bounds = DisplayRectangle;
                Invalidate();
            }
        }

        public override Rectangle DisplayRectangle
        {
            get { return showTabs ? base.DisplayRectangle : ClientRectangle; }
        }

        // The selected page's place among all the pages, hidden tabs included.
        public new int SelectedIndex
        {
            get { return TabPages.IndexOf(SelectedTab); }
            set
            {
                UITabPage page = value >= 0 && value < TabPages.Count ? TabPages[value] : null;
                if (page == null || !page.TabVisible) base.SelectedIndex = -1;
                else base.SelectedTab = page;
            }
        }

        public new UITabPage SelectedTab
        {
            get { return base.SelectedTab as UITabPage; }
            set { base.SelectedTab = value; }
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            if (arranging) return;
            if (SelectedTab != null) SelectedTab.Visible = true;
            base.OnSelectedIndexChanged(e);
            RaiseSelectedTabChanged();
        }

        // Raised once for each page that becomes the selected one.
        internal void RaiseSelectedTabChanged()
        {
            if (SelectedTab == null || SelectedTab == raisedFor) return;
            raisedFor = SelectedTab;
            SelectedTabChanged?.Invoke(this, new TabEventArgs(SelectedTab));
        }

        // A disabled page cannot be selected.
        protected override void OnSelecting(TabControlCancelEventArgs e)
        {
            if (e.TabPage != null && !e.TabPage.Enabled) e.Cancel = true;
            base.OnSelecting(e);
        }

        // The selected page shows, also where the designer hid it.
        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            if (SelectedTab != null) SelectedTab.Visible = true;
        }

        internal void SelectFirst()
        {
            if (base.TabPages.Count == 0) return;
            arranging = true;
            base.SelectedIndex = 0;
            arranging = false;
            raisedFor = SelectedTab;
        }

        // A page added through Controls joins TabPages.
        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (!arranging && e.Control is UITabPage page && TabPages.IndexOf(page) < 0) TabPages.Add(page);
        }

        // Shows the tabs of the pages whose TabVisible is True, in the order of TabPages.
        internal void ShowPageTabs()
        {
            UITabPage selected = SelectedTab;
            int shown = 0;
            arranging = true;
            foreach (UITabPage page in TabPages)
            {
                int at = base.TabPages.IndexOf(page);
                if (!page.TabVisible)
                {
                    if (at >= 0) base.TabPages.Remove(page);
                    continue;
                }
                if (at != shown)
                {
                    if (at >= 0) base.TabPages.Remove(page);
                    base.TabPages.Insert(shown, page);
                }
                shown++;
            }
            arranging = false;
            if (selected != null && selected.TabVisible && base.SelectedTab != selected) base.SelectedTab = selected;
        }
    }

    public class UITabPage : TabPage
    {
        private bool tabVisible = true;

        public string Key { get; set; }

        // This page's place in its tab's TabPages.
        public int Index
        {
            get { return Tab == null ? -1 : Tab.TabPages.IndexOf(this); }
        }

        public bool TabVisible
        {
            get { return tabVisible; }
            set
            {
                tabVisible = value;
                Tab?.ShowPageTabs();
                Tab?.RaiseSelectedTabChanged();
            }
        }

        internal UITab Tab { get; set; }
    }

    public class UITabPageCollection : IEnumerable
    {
        private readonly UITab owner;
        private readonly List<UITabPage> list = new List<UITabPage>();

        internal UITabPageCollection(UITab owner)
        {
            this.owner = owner;
        }

        public int Count
        {
            get { return list.Count; }
        }

        public UITabPage this[int index]
        {
            get { return list[index]; }
        }

        // Nothing when no page has the key.
        public UITabPage this[string key]
        {
            get { return list.Find(page => page.Key == key); }
        }

        internal void Add(UITabPage page)
        {
            if (!list.Contains(page)) list.Add(page);
            page.Tab = owner;
            owner.ShowPageTabs();
        }

        // The pages take the order given, also those that came in through the tab's Controls, and
        // the first of them is selected.
        public void AddRange(UITabPage[] pages)
        {
            foreach (UITabPage page in pages)
            {
                list.Remove(page);
                list.Add(page);
                page.Tab = owner;
            }
            owner.ShowPageTabs();
            owner.SelectFirst();
        }

        internal int IndexOf(UITabPage page)
        {
            return page == null ? -1 : list.IndexOf(page);
        }

        public IEnumerator GetEnumerator()
        {
            return list.GetEnumerator();
        }
    }
}
