using System;

namespace Janus.Windows.ExplorerBar
{
    /// <summary>
    /// Event args for events what concerns a <see cref="ExplorerBarItem"/>.
    /// </summary>
    public class ItemEventArgs : EventArgs
    {
        /// <summary>
        /// Holds whatever item was passed in; null is not rejected.
        /// </summary>
        private ExplorerBarItem _item;

        /// <summary>
        /// Initializes a new instance of the <see cref="ItemEventArgs"/> class.
        /// </summary>
        /// <param name="item">A <see cref="ExplorerBarItem"/> instance.</param>
        public ItemEventArgs(ExplorerBarItem item)
        {
            this._item = item;
        }

        /// <summary>
        /// Gets the <see cref="ExplorerBarItem"/> concerned by the event.
        /// </summary>
        public ExplorerBarItem Item
        {
            get { return this._item; }
        }
    }
}
