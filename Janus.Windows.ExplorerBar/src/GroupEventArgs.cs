using System;

namespace Janus.Windows.ExplorerBar
{
    /// <summary>
    /// Event args for events what concerns a <see cref="ExplorerBarGroup"/>.
    /// </summary>
    public class GroupEventArgs : EventArgs
    {
        /// <summary>
        /// Holds whatever group was passed in; null is not rejected.
        /// </summary>
        private ExplorerBarGroup _group;

        /// <summary>
        /// Initializes a new instance of the <see cref="GroupEventArgs"/> class.
        /// </summary>
        /// <param name="group">A <see cref="ExplorerBarGroup"/> instance.</param>
        public GroupEventArgs(ExplorerBarGroup group)
        {
            this._group = group;
        }

        /// <summary>
        /// Gets the <see cref="ExplorerBarGroup"/> concerned by the event.
        /// </summary>
        public ExplorerBarGroup Group
        {
            get { return this._group; }
        }
    }

    /// <summary>
    /// Event args for events that cancel events what concerns the whole <see cref="ExplorerBarGroup"/>.
    /// </summary>
    public class GroupCancelEventArgs : EventArgs
    {
        private ExplorerBarGroup _group;
		/// <summary>
		/// Starts false; handlers set it to true to ask that the action be stopped.
		/// </summary>
		private bool _cancel = false;

        /// <summary>
        /// Initializes a new instance of the <see cref="GroupCancelEventArgs"/> class.
        /// </summary>
        /// <param name="group">A <see cref="ExplorerBarGroup"/> instance.</param>
        internal GroupCancelEventArgs(ExplorerBarGroup group)
        {
            this._group = group;
        }

        /// <summary>
        /// Gets the <see cref="ExplorerBarGroup"/> concerned by the event.
        /// </summary>
        public ExplorerBarGroup Group
        {
            get { return this._group; }
        }

		/// <summary>
		/// Cancel
		/// </summary>
		public bool Cancel
		{
			get { return _cancel; }
			set { _cancel = value; }
		}
    }
}
