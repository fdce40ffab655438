/*
 * Holds the items of one ExplorerBarGroup and keeps each item's owner and index fields in step
 * with its position in the inner list. Add, Insert, Remove and SwapItem update those fields and
 * then call NotifyItemsChanged, which asks the owning group to refresh its layout; NotifyGroup
 * only asks it to redraw. The explicit IJanusXmlLayoutsSupport members write each item under a
 * fixed name prefix followed by its position, and read them back in the same numbered order. An
 * item belongs to at most one collection at a time, because Add and Insert reject any item whose
 * owner is already set.
 */
namespace Janus.Windows.ExplorerBar
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Collections;
    using Janus.Windows.Common.Layouts;
    
    public class ExplorerBarItemCollection : CollectionBase, IJanusXmlLayoutsSupport
    {
        // Fields
        private ExplorerBarGroup ownerGroup;
        
        /// <summary>
        /// Returns null, so the collection gives the layout writer no identifier of its own.
        /// </summary>
        string Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Identifier
        {
            get
            {
                return null;
            }
        }
        
        /// <summary>
        /// Reports this object to the layout reader and writer as a collection rather than a single
        /// object.
        /// </summary>
        bool Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.IsCollection
        {
            get
            {
                return true;
            }
        }
        
        // MethodImplementations
        void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader info)
        {
            // Clear runs OnClear first, which detaches the current items, and then
            // OnClearComplete, which refreshes the group once before loading starts.
            this.Clear();
            int index = 0;
            // Entries are looked up as the prefix followed by 0, 1, 2 and so on. Reading stops at
            // the first missing number, so if the entries are numbered 0, 1 and 3, only two items
            // are loaded.
            Janus.Windows.Common.Layouts.PropertyValue value = info[string.Concat(b.a("ᒲᓝᓎᓖ"), index)];
            while (value != null) {
                ExplorerBarItem item = new ExplorerBarItem();
                // Items go straight into InnerList instead of through Add, so no refresh fires for
                // each item. The owner and index fields are set by hand to keep the same invariant
                // that Add keeps.
                this.InnerList.Add(item);
                item.owner = this;
                item.index = index;
                index += 1;
                // The item is already attached, with its owner and index set, when its own
                // properties are read into it.
                value.DeserializeObject(item);
                value = info[string.Concat(b.a("ᒲᓝᓎᓖ"), index)];
            }
        }
        
        /// <summary>
        /// Names each entry with the same prefix followed by the item's list position, starting at
        /// 0. These are exactly the names Deserialize looks for.
        /// </summary>
        void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter info)
        {
            int index;
            ExplorerBarItem item;
            IEnumerator enumerator;
            index = 0;
            enumerator = this.GetEnumerator();
            try {
                while (enumerator.MoveNext()) {
                    item = ((ExplorerBarItem)(enumerator.Current));
                    info.AddValue(string.Concat(b.a("ᒲᓝᓎᓖ"), index), item);
                    index += 1;
                }
            }
            finally {
                IDisposable disposable = (enumerator as IDisposable);
                if (!(disposable == null)) {
                    disposable.Dispose();
                }
            }
        }
        
        // Methods
        internal ExplorerBarItemCollection(ExplorerBarGroup group)
        {
            // The collection always needs an owning group at construction; passing null throws
            // ArgumentNullException.
            if (group == null) {
                throw new System.ArgumentNullException();
            }
            this.ownerGroup = group;
        }
        
        /// <summary>
        /// CollectionBase calls this before the list is emptied, while the items can still be
        /// enumerated. Clearing each owner lets the items be added to a collection again. Their
        /// index fields are left unchanged.
        /// </summary>
        protected override void OnClear()
        {
            {
                ExplorerBarItem item;
                IEnumerator enumerator;
                item = null;
                enumerator = this.GetEnumerator();
                try {
                    while (enumerator.MoveNext()) {
                        item = ((ExplorerBarItem)(enumerator.Current));
                        item.owner = null;
                    }
                }
                finally {
                    IDisposable disposable = (enumerator as IDisposable);
                    if (!(disposable == null)) {
                        disposable.Dispose();
                    }
                }
            }
        }
        
        /// <summary>
        /// Runs after the list is emptied, so the group refreshes its layout once for the whole
        /// clear.
        /// </summary>
        protected override void OnClearComplete()
        {
            this.NotifyItemsChanged();
        }
        
        public bool Contains(ExplorerBarItem item)
        {
            // ArrayList.Contains matches by Equals, not by Key.
            return this.InnerList.Contains(item);
        }
        
        /// <summary>
        /// Any item that already has an owner throws InvalidOperationException, even when that
        /// owner is this collection.
        /// </summary>
        public void Insert(int index, ExplorerBarItem item)
        {
            if (item.owner != null) {
                throw new System.InvalidOperationException();
            }
            {
                // Moves every item at or after the insertion point up by one. For example,
                // inserting at 1 into items with indexes 0, 1 and 2 makes them 0, 2 and 3, and the
                // new item then takes 1.
                int i;
                i = index;
                while (i < this.Count) {
                    this[i].index += 1;
                    i += 1;
                }
            }
            item.index = index;
            item.owner = this;
            this.InnerList.Insert(index, item);
            this.NotifyItemsChanged();
        }
        
        /// <summary>
        /// An item that is not in the list is ignored without any error or refresh.
        /// </summary>
        public void Remove(ExplorerBarItem item)
        {
            if (this.InnerList.Contains(item)) {
                int i;
                // Relies on item.index being accurate. Removing index 1 from four items turns
                // indexes 2 and 3 into 1 and 2.
                i = (item.index + 1);
                while (i < this.Count) {
                    this[i].index -= 1;
                    i += 1;
                }
                this.InnerList.Remove(item);
                // Detaching the item lets it be added to this or another collection later.
                item.owner = null;
                this.NotifyItemsChanged();
            }
        }
        
        /// <summary>
        /// An out-of-range index throws ArgumentOutOfRangeException from the int indexer before
        /// Remove is reached.
        /// </summary>
        public void RemoveAt(int index)
        {
            ExplorerBarItem item;
            item = this[index];
            this.Remove(item);
        }
        
        /// <summary>
        /// Both notification methods reach whichever group is set here; when it is null, both of
        /// them do nothing.
        /// </summary>
        internal ExplorerBarGroup Group
        {
            get
            {
                return this.ownerGroup;
            }
            set
            {
                this.ownerGroup = value;
            }
        }
        
        // Properties
        public ExplorerBarItem this[int index]
        {
            get
            {
                // Any failure reading InnerList, such as a bad index, is rethrown as a plain
                // ArgumentOutOfRangeException, and the original message is lost.
                try {
                    return ((ExplorerBarItem)(this.InnerList[index]));
                }
                catch {
                    throw new System.ArgumentOutOfRangeException();
                }
            }
        }
        
        /// <summary>
        /// Searches the items in list order and compares keys ignoring case, using the current
        /// culture. The first match is returned. When nothing matches, it throws
        /// ArgumentOutOfRangeException instead of returning null.
        /// </summary>
        public ExplorerBarItem this[string key]
        {
            get
            {
                ExplorerBarItem item;
                IEnumerator enumerator;
                {
                    enumerator = this.GetEnumerator();
                    try {
                        while (enumerator.MoveNext()) {
                            item = ((ExplorerBarItem)(enumerator.Current));
                            if (string.Compare(item.Key, key, true) == 0) {
                                return item;
                            }
                        }
                    }
                    finally {
                        IDisposable disposable = (enumerator as IDisposable);
                        if (!(disposable == null)) {
                            disposable.Dispose();
                        }
                    }
                }
                throw new System.ArgumentOutOfRangeException();
            }
        }
        
        // Internals
        internal void SwapItem(int index, ExplorerBarItem item)
        {
            // Exchanges item with whatever sits at index and fixes both index fields. Traced with
            // A B C D, item D and index 1: removing at 1 and inserting D gives A D C D, then
            // removing at 3 and inserting B gives A D C B. Each removal is followed by an insert
            // at the same position, so the other positions never shift.
            int oldIndex;
            ExplorerBarItem other;
            if (!this.InnerList.Contains(item)) {
                throw new System.InvalidOperationException();
            }
            oldIndex = item.index;
            other = this[index];
            this.InnerList.RemoveAt(index);
            this.InnerList.Insert(index, item);
            item.index = index;
            this.InnerList.RemoveAt(oldIndex);
            this.InnerList.Insert(oldIndex, other);
            other.index = oldIndex;
            this.NotifyItemsChanged();
        }
        
        // Methods
        public void Add(ExplorerBarItem item)
        {
            // The new item's index is Count before the add, which puts it last; the owner check
            // matches Insert.
            if (item.owner != null) {
                throw new System.InvalidOperationException();
            }
            item.index = this.Count;
            this.InnerList.Add(item);
            item.owner = this;
            this.NotifyItemsChanged();
        }
        
        public void AddRange(ExplorerBarItem[] items)
        {
            // Each item triggers its own refresh. If an item is already owned, the exception stops
            // the loop, and the items added before it stay in the collection.
            for (int i = 0; i < items.Length; i += 1) {
                this.Add(items[i]);
            }
        }
        
        /// <summary>
        /// Each of the text overloads builds a new, unowned item and passes it to Add, so the owner
        /// check never fails for them.
        /// </summary>
        public void Add(string text)
        {
            ExplorerBarItem item = new ExplorerBarItem(text);
            this.Add(item);
        }
        
        public void Add(string text, int imageIndex)
        {
            ExplorerBarItem item = new ExplorerBarItem(text, imageIndex);
            this.Add(item);
        }
        
        public void Add(string text, ItemType itemType)
        {
            ExplorerBarItem item = new ExplorerBarItem(text, itemType);
            this.Add(item);
        }
        
        /// <summary>
        /// Called after every structural change; asks the group for a full layout refresh rather
        /// than only a redraw.
        /// </summary>
        internal void NotifyItemsChanged()
        {
            if (this.ownerGroup != null) {
                this.ownerGroup.RefreshLayout();
            }
        }
        
        /// <summary>
        /// Asks only for a redraw, without the layout refresh that NotifyItemsChanged triggers.
        /// </summary>
        internal void NotifyGroup()
        {
            if (this.ownerGroup != null) {
                this.ownerGroup.InvalidateDraw();
            }
        }
        
        /// <summary>
        /// Writes the _state field directly to Normal on every item and requests neither a refresh
        /// nor a redraw.
        /// </summary>
        internal void ResetItemStates()
        {
            {
                ExplorerBarItem item;
                IEnumerator enumerator;
                item = null;
                enumerator = this.GetEnumerator();
                try {
                    while (enumerator.MoveNext()) {
                        item = ((ExplorerBarItem)(enumerator.Current));
                        item._state = ItemState.Normal;
                    }
                }
                finally {
                    IDisposable disposable = (enumerator as IDisposable);
                    if (!(disposable == null)) {
                        disposable.Dispose();
                    }
                }
            }
        }
    }
}
